' Client-side proxy that turns each call on the service interface into a remote request through
' RemObjects SDK messaging. Every method gets a message from the base proxy and initializes it
' with the library name, the active interface name and its own operation name. It then writes its
' arguments by name, finalizes the message, dispatches it on the client channel, reads the named
' Result (and any ByRef values) from the response and clears the message. Apart from what the base
' DataAbstractService_Proxy holds (the message source and the client channel), which every method
' draws on, the class keeps no state of its own. Within a method the order is fixed as initialize,
' write, finalize, dispatch, read, clear, because results only exist after dispatch and Clear
' discards them.
Imports System.Xml
Imports RemObjects.SDK
Imports RemObjects.SDK.Types

Imports RemObjects.DataAbstract
Imports RemObjects.DataAbstract.Server

Namespace SmartIMSLibrary
  ''' <summary>
  ''' Inherits the Data Abstract service proxy, so the standard Data Abstract operations come from
  ''' the base and this class adds the interface's own operations. Every operation is Overridable,
  ''' so a subclass can replace a single remote call and keep the rest.
  ''' </summary>
  Public Class SmartIMSService_Proxy
    Inherits DataAbstractService_Proxy
    Implements ISmartIMSService

    ''' <summary>
    ''' Builds the proxy from an explicit message format and client channel. The base keeps both,
    ''' and each operation later reaches them through __GetMessage and __ClientChannel.
    ''' </summary>
    Public Sub New(ByVal aMessage As IMessage, ByVal aClientChannel As IClientChannel)
      MyBase.New(aMessage, aClientChannel)
    End Sub

    ''' <summary>
    ''' Same as the two-argument form, plus an interface name that the base uses instead of the one
    ''' from __GetInterfaceName. __GetActiveInterfaceName then hands that name to every request, so
    ''' all calls target a service registered under it.
    ''' </summary>
    Public Sub New(ByVal aMessage As IMessage, ByVal aClientChannel As IClientChannel, ByVal aOverrideInterfaceName As String)
      MyBase.New(aMessage, aClientChannel, aOverrideInterfaceName)
    End Sub

    ''' <summary>
    ''' Takes the message and the channel from an existing remote service component instead of from
    ''' two separate objects.
    ''' </summary>
    Public Sub New(ByVal aRemoteService As IRemoteService)
      MyBase.New(aRemoteService)
    End Sub

    ''' <summary>
    ''' Remote-service form that also accepts an interface name override, with the same effect on
    ''' request addressing as the override in the message-and-channel overload.
    ''' </summary>
    Public Sub New(ByVal aRemoteService As IRemoteService, ByVal aOverrideInterfaceName As String)
      MyBase.New(aRemoteService, aOverrideInterfaceName)
    End Sub

    ''' <summary>
    ''' Default interface name, placed in every request header through __GetActiveInterfaceName
    ''' unless a constructor supplied an override. Changing this string retargets every operation on
    ''' the proxy at once.
    ''' </summary>
    Protected Overrides Function __GetInterfaceName() As String
      Return "SmartIMSService"
    End Function

    ''' <summary>
    ''' Sends raw SQL text to the server and returns the reply as an opaque Binary. aIncludeSchema
    ''' goes out as a Boolean and aMaxRecords as an Int32, and how the bytes are laid out is decided
    ''' on the server, not here.
    ''' </summary>
    Public Overridable Function CustomSQLGetData(ByVal aSQLText As String, ByVal aIncludeSchema As Boolean, ByVal aMaxRecords As Integer) As Binary Implements ISmartIMSService.CustomSQLGetData
      Dim __LocalMessage As IMessage = __GetMessage()
      ' The library name, the active interface name and the operation name together address the
      ' server method. The operation string must match the server-side method name exactly,
      ' because a mismatch shows up only at run time.
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CustomSQLGetData")
      ' The parameter names written here must match the names the server reads. The SQL text goes
      ' out as UTF-8, so Unicode characters in identifiers or literals are carried as written.
      __LocalMessage.WriteUtf8String("aSQLText", aSQLText)
      __LocalMessage.WriteBoolean("aIncludeSchema", aIncludeSchema)
      __LocalMessage.WriteInt32("aMaxRecords", aMaxRecords)
      ' Closes off the request body. It must follow the last Write and come before Dispatch,
      ' otherwise the request is incomplete when sent.
      __LocalMessage.FinalizeMessage()
      ' Sends the request and waits until the response fills the same message object, which is why
      ' the reads below use __LocalMessage again.
      __ClientChannel.Dispatch(__LocalMessage)
      ' Complex types are read with the generic Read, which is given the expected type and the
      ' default streaming format and returns Object, hence the DirectCast. If the server sends a
      ' different type, the cast raises InvalidCastException.
      Dim __Result As Binary = DirectCast(__LocalMessage.Read("Result", GetType(RemObjects.SDK.Types.Binary), StreamingFormat.Default), RemObjects.SDK.Types.Binary)
      ' Runs only after the result has been copied into a local, because Clear discards the
      ' response contents held by the message.
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Forwards SQL text, a target file name and a connection string, and returns the server's
    ''' Boolean verdict. The file name and connection string are sent as ANSI strings while the SQL
    ''' stays UTF-8, and each encoding has to agree with the server's parameter declaration.
    ''' </summary>
    Public Overridable Function CompressDataToFile(ByVal aSQLText As String, ByVal aFileName As String, ByVal aConnectionString As String) As Boolean Implements ISmartIMSService.CompressDataToFile
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CompressDataToFile")
      __LocalMessage.WriteUtf8String("aSQLText", aSQLText)
      __LocalMessage.WriteAnsiString("aFileName", aFileName)
      __LocalMessage.WriteAnsiString("aConnectionString", aConnectionString)
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      ' Simple results use the typed reader for their declared type, so unlike the Binary case no
      ' cast is needed.
      Dim __Result As Boolean = __LocalMessage.ReadBoolean("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Same shape as CompressDataToFile, with an extra aFileSource argument written between the
    ''' file name and the connection string. The writes must stay in the order and under the names
    ''' the server expects.
    ''' </summary>
    Public Overridable Function CompressDataToRecord(ByVal aSQLText As String, ByVal aFileName As String, ByVal aFileSource As String, ByVal aConnectionString As String) As Boolean Implements ISmartIMSService.CompressDataToRecord
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CompressDataToRecord")
      __LocalMessage.WriteUtf8String("aSQLText", aSQLText)
      __LocalMessage.WriteAnsiString("aFileName", aFileName)
      __LocalMessage.WriteAnsiString("aFileSource", aFileSource)
      __LocalMessage.WriteAnsiString("aConnectionString", aConnectionString)
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Boolean = __LocalMessage.ReadBoolean("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Sends SQL text to be run on the server and returns one Int32 from it. What that number
    ''' counts is decided by the server, not by this proxy.
    ''' </summary>
    Public Overridable Function CustomSQLExecuteCommand(ByVal aSQLText As String) As Integer Implements ISmartIMSService.CustomSQLExecuteCommand
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CustomSQLExecuteCommand")
      __LocalMessage.WriteUtf8String("aSQLText", aSQLText)
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Integer = __LocalMessage.ReadInt32("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Takes no arguments, so the request carries only its header. The reply is read as a TFileInfo
    ''' array through the generic reader and cast back to that array type.
    ''' </summary>
    Public Overridable Function GetFileList() As TFileInfo() Implements ISmartIMSService.GetFileList
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "GetFileList")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      ' The GetType argument must name the array type itself, not TFileInfo, so the reader
      ' deserializes a whole array rather than a single element.
      Dim __Result As TFileInfo() = DirectCast(__LocalMessage.Read("Result", GetType(TFileInfo()), StreamingFormat.Default), TFileInfo())
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Forwards a file name together with two Int32 values that the server interprets. For example,
    ''' PartNo 3 with PartSize 65536 goes out as two integers, and the Binary that comes back is
    ''' whatever slice the server returns for them.
    ''' </summary>
    Public Overridable Function DownloadFilePart(ByVal FileName As String, ByVal PartNo As Integer, ByVal PartSize As Integer) As Binary Implements ISmartIMSService.DownloadFilePart
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "DownloadFilePart")
      __LocalMessage.WriteAnsiString("FileName", FileName)
      __LocalMessage.WriteInt32("PartNo", PartNo)
      __LocalMessage.WriteInt32("PartSize", PartSize)
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Binary = DirectCast(__LocalMessage.Read("Result", GetType(RemObjects.SDK.Types.Binary), StreamingFormat.Default), RemObjects.SDK.Types.Binary)
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Whole-file counterpart of DownloadFilePart. A single ANSI FileName goes out and the entire
    ''' payload comes back as one Binary in a single round trip.
    ''' </summary>
    Public Overridable Function DownloadFile(ByVal FileName As String) As Binary Implements ISmartIMSService.DownloadFile
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "DownloadFile")
      __LocalMessage.WriteAnsiString("FileName", FileName)
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Binary = DirectCast(__LocalMessage.Read("Result", GetType(RemObjects.SDK.Types.Binary), StreamingFormat.Default), RemObjects.SDK.Types.Binary)
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Has no return value, so nothing is read from the response before Clear. The only outcome the
    ''' caller sees is whether Dispatch returns or throws.
    ''' </summary>
    Public Overridable Sub RemoveFile(ByVal FileName As String) Implements ISmartIMSService.RemoveFile
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "RemoveFile")
      __LocalMessage.WriteAnsiString("FileName", FileName)
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      __LocalMessage.Clear()
    End Sub

    ''' <summary>
    ''' Reads the result as a wide string, unlike most string results in this class, which are ANSI.
    ''' The reader type has to match the server's declared result type for the value to decode.
    ''' </summary>
    Public Overridable Function GetSystemVersion() As String Implements ISmartIMSService.GetSystemVersion
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "GetSystemVersion")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As String = __LocalMessage.ReadWideString("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Parameterless Boolean query. The request holds only the header with its operation name, and
    ''' the single Boolean named Result is returned unchanged.
    ''' </summary>
    Public Overridable Function CheckProductIsActivate() As Boolean Implements ISmartIMSService.CheckProductIsActivate
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckProductIsActivate")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Boolean = __LocalMessage.ReadBoolean("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' ANSI string query with no arguments. Like every parameterless call here, it still costs a
    ''' full round trip to the server.
    ''' </summary>
    Public Overridable Function CheckProductRegisteredToCompanyName() As String Implements ISmartIMSService.CheckProductRegisteredToCompanyName
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckProductRegisteredToCompanyName")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As String = __LocalMessage.ReadAnsiString("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Same parameterless ANSI string pattern as the call above, addressed to a different operation
    ''' name.
    ''' </summary>
    Public Overridable Function CheckProductRegisteredToCompanyROC() As String Implements ISmartIMSService.CheckProductRegisteredToCompanyROC
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckProductRegisteredToCompanyROC")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As String = __LocalMessage.ReadAnsiString("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Returns the ANSI string the server sends for this operation. No caching is done here, so
    ''' repeated calls query the server again each time.
    ''' </summary>
    Public Overridable Function CheckProductSerialKey() As String Implements ISmartIMSService.CheckProductSerialKey
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckProductSerialKey")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As String = __LocalMessage.ReadAnsiString("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Dates come back through ReadDateTime and are passed straight to the caller. Any time-zone
    ''' handling happens on the server or in the calling code, not in this proxy.
    ''' </summary>
    Public Overridable Function CheckProductActivationDate() As Date Implements ISmartIMSService.CheckProductActivationDate
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckProductActivationDate")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Date = __LocalMessage.ReadDateTime("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' A DateTime result read the same way as the activation date. Comparing it with another date
    ''' from this proxy takes two separate dispatches.
    ''' </summary>
    Public Overridable Function CheckProductExpiryDate() As Date Implements ISmartIMSService.CheckProductExpiryDate
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckProductExpiryDate")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Date = __LocalMessage.ReadDateTime("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Boolean result computed on the server. The proxy does no date comparison of its own, so the
    ''' answer can differ from one a caller would derive from the expiry date and the local clock.
    ''' </summary>
    Public Overridable Function CheckProductIsExpired() As Boolean Implements ISmartIMSService.CheckProductIsExpired
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckProductIsExpired")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Boolean = __LocalMessage.ReadBoolean("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' ANSI string result. Its possible values are defined by the server, and the proxy neither
    ''' checks nor maps them.
    ''' </summary>
    Public Overridable Function CheckProductLicenseType() As String Implements ISmartIMSService.CheckProductLicenseType
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckProductLicenseType")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As String = __LocalMessage.ReadAnsiString("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Another parameterless ANSI string query that follows the same initialize, finalize,
    ''' dispatch, read and clear sequence.
    ''' </summary>
    Public Overridable Function CheckProductCountryName() As String Implements ISmartIMSService.CheckProductCountryName
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckProductCountryName")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As String = __LocalMessage.ReadAnsiString("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Returns a 32-bit count sent by the server. It is separate from CheckLicenseUserCount further
    ''' down, which uses a different operation name.
    ''' </summary>
    Public Overridable Function CheckProductLicenseUserCount() As Integer Implements ISmartIMSService.CheckProductLicenseUserCount
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckProductLicenseUserCount")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Integer = __LocalMessage.ReadInt32("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Feature flag read as a Boolean. Each flag in this class is its own operation and therefore
    ''' its own round trip.
    ''' </summary>
    Public Overridable Function CheckProductAllow_Business_Intelligence() As Boolean Implements ISmartIMSService.CheckProductAllow_Business_Intelligence
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckProductAllow_Business_Intelligence")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Boolean = __LocalMessage.ReadBoolean("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Boolean feature flag addressed by its own operation name, following the same pattern as the
    ''' flag above.
    ''' </summary>
    Public Overridable Function CheckProductAllow_Promotion() As Boolean Implements ISmartIMSService.CheckProductAllow_Promotion
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckProductAllow_Promotion")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Boolean = __LocalMessage.ReadBoolean("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' First of three related block queries (flag, start date and message). Each needs its own
    ''' dispatch, so reading all three means three round trips, and server state can change between
    ''' them.
    ''' </summary>
    Public Overridable Function CheckProductIsBlock() As Boolean Implements ISmartIMSService.CheckProductIsBlock
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckProductIsBlock")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Boolean = __LocalMessage.ReadBoolean("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' DateTime result of the block group, read with ReadDateTime. It is independent of the flag
    ''' returned by the previous call.
    ''' </summary>
    Public Overridable Function CheckProductBlockFromDate() As Date Implements ISmartIMSService.CheckProductBlockFromDate
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckProductBlockFromDate")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Date = __LocalMessage.ReadDateTime("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' ANSI string result of the block group. Like the other two, it is fetched separately and not
    ''' combined with them.
    ''' </summary>
    Public Overridable Function CheckProductBlockMessage() As String Implements ISmartIMSService.CheckProductBlockMessage
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckProductBlockMessage")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As String = __LocalMessage.ReadAnsiString("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Starts the cover group of queries (flag, serial key, dates, remaining days, year). Each
    ''' member is a separate remote call with its own result type.
    ''' </summary>
    Public Overridable Function CheckCoverIsSubscribe() As Boolean Implements ISmartIMSService.CheckCoverIsSubscribe
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckCoverIsSubscribe")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Boolean = __LocalMessage.ReadBoolean("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' ANSI string result of the cover group, read and returned without any local processing.
    ''' </summary>
    Public Overridable Function CheckCoverSerialKey() As String Implements ISmartIMSService.CheckCoverSerialKey
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckCoverSerialKey")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As String = __LocalMessage.ReadAnsiString("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Cover start date, read as a DateTime. The date is paired with the expiry date below only by
    ''' the caller, never here.
    ''' </summary>
    Public Overridable Function CheckCoverActivateDate() As Date Implements ISmartIMSService.CheckCoverActivateDate
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckCoverActivateDate")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Date = __LocalMessage.ReadDateTime("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Cover expiry date, read as a DateTime, with the same pass-through handling as the start
    ''' date.
    ''' </summary>
    Public Overridable Function CheckCoverExpiryDate() As Date Implements ISmartIMSService.CheckCoverExpiryDate
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckCoverExpiryDate")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Date = __LocalMessage.ReadDateTime("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Returns an Int32 day count computed by the server. No local date arithmetic is done, so it
    ''' is not derived from CheckCoverExpiryDate on this side.
    ''' </summary>
    Public Overridable Function CheckCoverDaysToExpire() As Integer Implements ISmartIMSService.CheckCoverDaysToExpire
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckCoverDaysToExpire")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Integer = __LocalMessage.ReadInt32("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Int32 result. The proxy passes on whatever integer the server sends for this operation
    ''' without interpreting it.
    ''' </summary>
    Public Overridable Function CheckCoverYearVersion() As Integer Implements ISmartIMSService.CheckCoverYearVersion
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckCoverYearVersion")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Integer = __LocalMessage.ReadInt32("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' First of the service provider lookups, each returning one ANSI string from its own
    ''' operation.
    ''' </summary>
    Public Overridable Function CheckServiceProviderName() As String Implements ISmartIMSService.CheckServiceProviderName
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckServiceProviderName")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As String = __LocalMessage.ReadAnsiString("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Provider lookup returning an ANSI string. It is read and cleared exactly like its
    ''' neighbours.
    ''' </summary>
    Public Overridable Function CheckServiceProviderContactPerson() As String Implements ISmartIMSService.CheckServiceProviderContactPerson
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckServiceProviderContactPerson")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As String = __LocalMessage.ReadAnsiString("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Provider lookup returning an ANSI string. Any formatting of the value is whatever the server
    ''' sends.
    ''' </summary>
    Public Overridable Function CheckServiceProviderTelephone() As String Implements ISmartIMSService.CheckServiceProviderTelephone
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckServiceProviderTelephone")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As String = __LocalMessage.ReadAnsiString("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Provider lookup returning an ANSI string, in its own round trip.
    ''' </summary>
    Public Overridable Function CheckServiceProviderFax() As String Implements ISmartIMSService.CheckServiceProviderFax
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckServiceProviderFax")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As String = __LocalMessage.ReadAnsiString("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Provider lookup returning an ANSI string. Characters outside the ANSI range depend on how
    ''' the server encodes them.
    ''' </summary>
    Public Overridable Function CheckServiceProviderEmail() As String Implements ISmartIMSService.CheckServiceProviderEmail
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckServiceProviderEmail")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As String = __LocalMessage.ReadAnsiString("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Last of the provider lookups, returning an ANSI string.
    ''' </summary>
    Public Overridable Function CheckServiceProviderWebSite() As String Implements ISmartIMSService.CheckServiceProviderWebSite
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckServiceProviderWebSite")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As String = __LocalMessage.ReadAnsiString("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Parameterless ANSI string query, separate from the provider group although it has the same
    ''' shape.
    ''' </summary>
    Public Overridable Function CheckEldeNixWebSite() As String Implements ISmartIMSService.CheckEldeNixWebSite
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckEldeNixWebSite")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As String = __LocalMessage.ReadAnsiString("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Boolean validity verdict decided on the server. The proxy does not check it against the
    ''' cover dates it can also fetch.
    ''' </summary>
    Public Overridable Function CheckCoverDateIsValid() As Boolean Implements ISmartIMSService.CheckCoverDateIsValid
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckCoverDateIsValid")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Boolean = __LocalMessage.ReadBoolean("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Returns an Int32 code whose meaning is defined by the server. Callers must interpret it
    ''' themselves, because this proxy passes it through.
    ''' </summary>
    Public Overridable Function CheckLicense() As Integer Implements ISmartIMSService.CheckLicense
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckLicense")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Integer = __LocalMessage.ReadInt32("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Int32 user count fetched under its own operation name, distinct from
    ''' CheckProductLicenseUserCount above.
    ''' </summary>
    Public Overridable Function CheckLicenseUserCount() As Integer Implements ISmartIMSService.CheckLicenseUserCount
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckLicenseUserCount")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Integer = __LocalMessage.ReadInt32("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' DateTime result read with ReadDateTime and returned as is.
    ''' </summary>
    Public Overridable Function CheckLicenseExpiryDate() As Date Implements ISmartIMSService.CheckLicenseExpiryDate
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckLicenseExpiryDate")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Date = __LocalMessage.ReadDateTime("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Returns the session users as a structured TUserInfo array, read with the generic reader and
    ''' cast back to the array type.
    ''' </summary>
    Public Overridable Function GetSessionUserList() As TUserInfo() Implements ISmartIMSService.GetSessionUserList
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "GetSessionUserList")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As TUserInfo() = DirectCast(__LocalMessage.Read("Result", GetType(TUserInfo()), StreamingFormat.Default), TUserInfo())
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Returns one UTF-8 string rather than the structured array from GetSessionUserList. The two
    ''' are separate round trips, so their contents can differ if sessions change in between.
    ''' </summary>
    Public Overridable Function GetSessionUserStringList() As String Implements ISmartIMSService.GetSessionUserStringList
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "GetSessionUserStringList")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As String = __LocalMessage.ReadUtf8String("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Sends a transaction ID as a wide string and reads nothing back, so the caller gets no
    ''' confirmation beyond Dispatch returning.
    ''' </summary>
    Public Overridable Sub SendRequestForApproval(ByVal aTransactionID As String) Implements ISmartIMSService.SendRequestForApproval
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "SendRequestForApproval")
      __LocalMessage.WriteWideString("aTransactionID", aTransactionID)
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      __LocalMessage.Clear()
    End Sub

    ''' <summary>
    ''' Same shape as SendRequestForApproval, addressed to a different operation name. The
    ''' transaction ID again goes out as a wide string and no result is read.
    ''' </summary>
    Public Overridable Sub SendRespondForApproval(ByVal aTransactionID As String) Implements ISmartIMSService.SendRespondForApproval
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "SendRespondForApproval")
      __LocalMessage.WriteWideString("aTransactionID", aTransactionID)
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      __LocalMessage.Clear()
    End Sub

    ''' <summary>
    ''' Sends UTF-8 SQL text plus an ANSI connection string and returns the reply as an XmlNode. The
    ''' System.Xml import exists for this type.
    ''' </summary>
    Public Overridable Function CustomSQLGetXML(ByVal aSQLText As String, ByVal aConnectionString As String) As XmlNode Implements ISmartIMSService.CustomSQLGetXML
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CustomSQLGetXML")
      __LocalMessage.WriteUtf8String("aSQLText", aSQLText)
      __LocalMessage.WriteAnsiString("aConnectionString", aConnectionString)
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      ' ReadXml hands back a node from the response, and it is captured before Clear empties the
      ' message.
      Dim __Result As XmlNode = __LocalMessage.ReadXml("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Same inputs as CustomSQLGetXML, but the reply comes back as a wide string instead of a
    ''' parsed node, so the caller does any XML parsing itself.
    ''' </summary>
    Public Overridable Function CustomSQLGetXMLString(ByVal aSQLText As String, ByVal aConnectionString As String) As String Implements ISmartIMSService.CustomSQLGetXMLString
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CustomSQLGetXMLString")
      __LocalMessage.WriteUtf8String("aSQLText", aSQLText)
      __LocalMessage.WriteAnsiString("aConnectionString", aConnectionString)
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As String = __LocalMessage.ReadWideString("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Sends SQL text and a connection string and returns a wide string. The content of that string
    ''' is defined by the server operation.
    ''' </summary>
    Public Overridable Function CustomSQLClientCommand(ByVal aSQLText As String, ByVal aConnectionString As String) As String Implements ISmartIMSService.CustomSQLClientCommand
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CustomSQLClientCommand")
      __LocalMessage.WriteUtf8String("aSQLText", aSQLText)
      __LocalMessage.WriteAnsiString("aConnectionString", aConnectionString)
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As String = __LocalMessage.ReadWideString("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' First of nine Int32 user counts, one for each pairing of STD, PRO or ENT with Accounting,
    ''' Inventory or Full. Each is its own remote call.
    ''' </summary>
    Public Overridable Function CheckLicenseSTDAccountingUserCount() As Integer Implements ISmartIMSService.CheckLicenseSTDAccountingUserCount
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckLicenseSTDAccountingUserCount")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Integer = __LocalMessage.ReadInt32("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' One of the nine per-edition user counts, read as Int32.
    ''' </summary>
    Public Overridable Function CheckLicenseSTDInventoryUserCount() As Integer Implements ISmartIMSService.CheckLicenseSTDInventoryUserCount
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckLicenseSTDInventoryUserCount")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Integer = __LocalMessage.ReadInt32("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' One of the nine per-edition user counts, read as Int32.
    ''' </summary>
    Public Overridable Function CheckLicenseSTDFullUserCount() As Integer Implements ISmartIMSService.CheckLicenseSTDFullUserCount
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckLicenseSTDFullUserCount")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Integer = __LocalMessage.ReadInt32("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Start of the PRO row of the user-count set, read as Int32.
    ''' </summary>
    Public Overridable Function CheckLicensePROAccountingUserCount() As Integer Implements ISmartIMSService.CheckLicensePROAccountingUserCount
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckLicensePROAccountingUserCount")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Integer = __LocalMessage.ReadInt32("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' One of the nine per-edition user counts, read as Int32.
    ''' </summary>
    Public Overridable Function CheckLicensePROInventoryUserCount() As Integer Implements ISmartIMSService.CheckLicensePROInventoryUserCount
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckLicensePROInventoryUserCount")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Integer = __LocalMessage.ReadInt32("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' One of the nine per-edition user counts, read as Int32.
    ''' </summary>
    Public Overridable Function CheckLicensePROFullUserCount() As Integer Implements ISmartIMSService.CheckLicensePROFullUserCount
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckLicensePROFullUserCount")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Integer = __LocalMessage.ReadInt32("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Start of the ENT row of the user-count set, read as Int32.
    ''' </summary>
    Public Overridable Function CheckLicenseENTAccountingUserCount() As Integer Implements ISmartIMSService.CheckLicenseENTAccountingUserCount
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckLicenseENTAccountingUserCount")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Integer = __LocalMessage.ReadInt32("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' One of the nine per-edition user counts, read as Int32.
    ''' </summary>
    Public Overridable Function CheckLicenseENTInventoryUserCount() As Integer Implements ISmartIMSService.CheckLicenseENTInventoryUserCount
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckLicenseENTInventoryUserCount")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Integer = __LocalMessage.ReadInt32("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Last of the nine per-edition user counts, read as Int32.
    ''' </summary>
    Public Overridable Function CheckLicenseENTFullUserCount() As Integer Implements ISmartIMSService.CheckLicenseENTFullUserCount
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckLicenseENTFullUserCount")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Integer = __LocalMessage.ReadInt32("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Starts a run of Boolean feature flags. Each is fetched through its own parameterless
    ''' operation, so checking several flags means several round trips.
    ''' </summary>
    Public Overridable Function CheckProductAllow_Stock_Matrix() As Boolean Implements ISmartIMSService.CheckProductAllow_Stock_Matrix
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckProductAllow_Stock_Matrix")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Boolean = __LocalMessage.ReadBoolean("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Boolean feature flag with no arguments, read from the Result entry of the response.
    ''' </summary>
    Public Overridable Function CheckProductAllow_Serial_Number() As Boolean Implements ISmartIMSService.CheckProductAllow_Serial_Number
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckProductAllow_Serial_Number")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Boolean = __LocalMessage.ReadBoolean("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Boolean feature flag, read and cleared like the others.
    ''' </summary>
    Public Overridable Function CheckProductAllow_Subsidiary_Company() As Boolean Implements ISmartIMSService.CheckProductAllow_Subsidiary_Company
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckProductAllow_Subsidiary_Company")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Boolean = __LocalMessage.ReadBoolean("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Boolean feature flag. The proxy applies no defaults, so the value is whatever the server
    ''' answers.
    ''' </summary>
    Public Overridable Function CheckProductAllow_PurchaseGroupControl() As Boolean Implements ISmartIMSService.CheckProductAllow_PurchaseGroupControl
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckProductAllow_PurchaseGroupControl")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Boolean = __LocalMessage.ReadBoolean("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Boolean feature flag addressed by its own operation name.
    ''' </summary>
    Public Overridable Function CheckProductAllow_PurchaseRequestControl() As Boolean Implements ISmartIMSService.CheckProductAllow_PurchaseRequestControl
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckProductAllow_PurchaseRequestControl")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Boolean = __LocalMessage.ReadBoolean("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Boolean feature flag, returned unchanged from the response.
    ''' </summary>
    Public Overridable Function CheckProductAllow_LocationControl() As Boolean Implements ISmartIMSService.CheckProductAllow_LocationControl
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckProductAllow_LocationControl")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Boolean = __LocalMessage.ReadBoolean("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Boolean feature flag, and the last of the non-marketplace flags in this run.
    ''' </summary>
    Public Overridable Function CheckProductAllow_AdvanceMultiCurrency() As Boolean Implements ISmartIMSService.CheckProductAllow_AdvanceMultiCurrency
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckProductAllow_AdvanceMultiCurrency")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Boolean = __LocalMessage.ReadBoolean("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Starts the marketplace flags. Each is a separate parameterless Boolean operation, and the
    ''' proxy treats them all identically.
    ''' </summary>
    Public Overridable Function CheckProductAllow_MarketplaceShopify() As Boolean Implements ISmartIMSService.CheckProductAllow_MarketplaceShopify
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckProductAllow_MarketplaceShopify")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Boolean = __LocalMessage.ReadBoolean("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Marketplace Boolean flag fetched in its own round trip.
    ''' </summary>
    Public Overridable Function CheckProductAllow_MarketplaceSmartShoppe() As Boolean Implements ISmartIMSService.CheckProductAllow_MarketplaceSmartShoppe
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckProductAllow_MarketplaceSmartShoppe")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Boolean = __LocalMessage.ReadBoolean("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Marketplace Boolean flag fetched in its own round trip.
    ''' </summary>
    Public Overridable Function CheckProductAllow_MarketplaceLazada() As Boolean Implements ISmartIMSService.CheckProductAllow_MarketplaceLazada
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckProductAllow_MarketplaceLazada")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Boolean = __LocalMessage.ReadBoolean("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Marketplace Boolean flag. The digits in the operation name are part of the string the server
    ''' matches on.
    ''' </summary>
    Public Overridable Function CheckProductAllow_Marketplace11Street() As Boolean Implements ISmartIMSService.CheckProductAllow_Marketplace11Street
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckProductAllow_Marketplace11Street")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Boolean = __LocalMessage.ReadBoolean("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Marketplace Boolean flag fetched in its own round trip.
    ''' </summary>
    Public Overridable Function CheckProductAllow_MarketplaceOnlineStore() As Boolean Implements ISmartIMSService.CheckProductAllow_MarketplaceOnlineStore
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckProductAllow_MarketplaceOnlineStore")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Boolean = __LocalMessage.ReadBoolean("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' First of three tier flags (Basic, Plus, Premium). Each is asked separately, and the proxy
    ''' does not relate one answer to another.
    ''' </summary>
    Public Overridable Function CheckProductAllow_MarketplaceShoppe2GoBasic() As Boolean Implements ISmartIMSService.CheckProductAllow_MarketplaceShoppe2GoBasic
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckProductAllow_MarketplaceShoppe2GoBasic")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Boolean = __LocalMessage.ReadBoolean("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Middle tier flag, read as a Boolean.
    ''' </summary>
    Public Overridable Function CheckProductAllow_MarketplaceShoppe2GoPlus() As Boolean Implements ISmartIMSService.CheckProductAllow_MarketplaceShoppe2GoPlus
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckProductAllow_MarketplaceShoppe2GoPlus")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Boolean = __LocalMessage.ReadBoolean("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Top tier flag, read as a Boolean.
    ''' </summary>
    Public Overridable Function CheckProductAllow_MarketplaceShoppe2GoPremium() As Boolean Implements ISmartIMSService.CheckProductAllow_MarketplaceShoppe2GoPremium
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "CheckProductAllow_MarketplaceShoppe2GoPremium")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Boolean = __LocalMessage.ReadBoolean("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Only ConnectionName is written to the request. The incoming values of the ByRef
    ''' DatabaseFileName and ErrorMessage are never sent; they only receive values from the
    ''' response.
    ''' </summary>
    Public Overridable Function BackupDatabase(ByVal ConnectionName As String, ByRef DatabaseFileName As String, ByRef ErrorMessage As String) As Boolean Implements ISmartIMSService.BackupDatabase
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "BackupDatabase")
      __LocalMessage.WriteAnsiString("ConnectionName", ConnectionName)
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Boolean = __LocalMessage.ReadBoolean("Result")
      ' The ByRef values are read after Result and are assigned whatever the Result value is. For
      ' example, a caller passing DatabaseFileName "a.bak" gets it replaced by the server's string
      ' even when the call returns False.
      DatabaseFileName = __LocalMessage.ReadAnsiString("DatabaseFileName")
      ErrorMessage = __LocalMessage.ReadAnsiString("ErrorMessage")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Returns an ANSI string from the server. The proxy does not check or build a path from it.
    ''' </summary>
    Public Overridable Function DatabaseBackupDirectory() As String Implements ISmartIMSService.DatabaseBackupDirectory
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "DatabaseBackupDirectory")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As String = __LocalMessage.ReadAnsiString("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Returns an Int32 each time it is called. Watching progress means calling repeatedly, with
    ''' one dispatch per reading.
    ''' </summary>
    Public Overridable Function DatabaseBackupProgress() As Integer Implements ISmartIMSService.DatabaseBackupProgress
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "DatabaseBackupProgress")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As Integer = __LocalMessage.ReadInt32("Result")
      __LocalMessage.Clear()
      Return __Result
    End Function

    ''' <summary>
    ''' Returns a single TDynamodLicenseInfo structure through the generic reader. Like the arrays,
    ''' it needs the exact type in GetType and a DirectCast back.
    ''' </summary>
    Public Overridable Function GetDynamodLicenseInfo() As TDynamodLicenseInfo Implements ISmartIMSService.GetDynamodLicenseInfo
      Dim __LocalMessage As IMessage = __GetMessage()
      __LocalMessage.InitializeRequestMessage(__ClientChannel, "SmartIMSLibrary", __GetActiveInterfaceName(), "GetDynamodLicenseInfo")
      __LocalMessage.FinalizeMessage()
      __ClientChannel.Dispatch(__LocalMessage)
      Dim __Result As TDynamodLicenseInfo = DirectCast(__LocalMessage.Read("Result", GetType(TDynamodLicenseInfo), StreamingFormat.Default), TDynamodLicenseInfo)
      __LocalMessage.Clear()
      Return __Result
    End Function

  End Class 'SmartIMSService_Proxy

End Namespace
