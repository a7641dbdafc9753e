' Declares the remote contracts of a RemObjects SDK service layer: four event sink interfaces
' whose events are delivered to receivers, and three service interfaces that clients call. The
' chat service has a blocking form and an asynchronous Begin/End form with the same four
' operations. The main data service extends Data Abstract's IDataAbstractService with custom SQL,
' file transfer, license and cover queries, approval messaging and database backup. Each event
' sink names itself and an invoker type in EventSinkAttribute, and the SDK uses that invoker to
' call the sink's methods when an event message arrives. The interfaces hold no state or behavior
' themselves.
Imports SDKInterfaces = RemObjects.SDK
Imports SDKAttributes = RemObjects.SDK

Namespace SmartIMSLibrary
    ''' <summary>
    ''' Name identifies this sink in event messages, so the sending and receiving sides have to
    ''' agree on the same string.
    ''' </summary>
    <SDKAttributes.EventSinkAttribute(Name:="HTTPChatEvents", InvokerClass:=GetType(HTTPChatEvents_EventSinkInvoker))> _
    <System.Reflection.Obfuscation(Exclude:=True)> _
    Public Interface IHTTPChatEvents
        Inherits SDKInterfaces.IROEventSink
        ''' <summary>
        ''' Login events carry the whole TUserInfo while logout events carry only the user ID, so a
        ''' receiver that keeps a user list can only match a logout by ID.
        ''' </summary>
        Sub OnLogin(ByVal aUserInfo As TUserInfo)
        Sub OnLogout(ByVal aUserID As String)
        Sub OnSendMessage(ByVal aSenderUserID As String, ByVal aMessage As String, ByVal aIsPrivateMessage As Boolean)
    End Interface
    <System.Reflection.Obfuscation(Exclude:=True)> _
    <SDKAttributes.EventSinkAttribute(Name:="HTTPChatServerEvents", InvokerClass:=GetType(HTTPChatServerEvents_EventSinkInvoker))> _
    Public Interface IHTTPChatServerEvents
        Inherits SDKInterfaces.IROEventSink
        ''' <summary>
        ''' OnMandatoryClose targets one client through aClientID, whereas OnSystemShutdown names no
        ''' client and only carries a delay and a reason.
        ''' </summary>
        Sub OnMandatoryClose(ByVal aClientID As String, ByVal aReason As String)
        Sub OnSystemShutdown(ByVal aShutdownDelay As Integer, ByVal aReason As String)
    End Interface
    <SDKAttributes.EventSinkAttribute(Name:="SmartIMSApprovalEvents", InvokerClass:=GetType(SmartIMSApprovalEvents_EventSinkInvoker))> _
    <System.Reflection.Obfuscation(Exclude:=True)> _
    Public Interface ISmartIMSApprovalEvents
        Inherits SDKInterfaces.IROEventSink
        ''' <summary>
        ''' Request and response are separate sinks. The service's SendRequestForApproval and
        ''' SendRespondForApproval take only a transaction ID, while these events also carry the
        ''' approver or requestor user ID.
        ''' </summary>
        Sub OnRequestApproval(ByVal aTransactionID As String, ByVal aApproverUserID As String)
    End Interface
    <SDKAttributes.EventSinkAttribute(Name:="SmartIMSApprovalRespondEvents", InvokerClass:=GetType(SmartIMSApprovalRespondEvents_EventSinkInvoker))> _
    <System.Reflection.Obfuscation(Exclude:=True)> _
    Public Interface ISmartIMSApprovalRespondEvents
        Inherits SDKInterfaces.IROEventSink
        Sub OnRespondApproval(ByVal aTransactionID As String, ByVal aRequestorID As String)
    End Interface
    Public Interface ISmartIMSChatService
        Inherits SDKInterfaces.IROService
        ''' <summary>
        ''' Logout and SendMessage take no sender argument, so the caller's identity is not passed
        ''' as a parameter of these calls.
        ''' </summary>
        Function Login(ByVal aUserID As String) As String
        Sub Logout()
        Sub SendMessage(ByVal aMessageText As String, ByVal aDestination As String)
        Function GetLoggedUsers() As TUserInfo()
    End Interface
    ''' <summary>
    ''' Follows the Begin/End asynchronous pattern. Each Begin takes the blocking method's arguments
    ''' plus a callback and user data and returns an IAsyncResult. That IAsyncResult must be passed
    ''' to the matching End to get the result or the error.
    ''' </summary>
    Public Interface ISmartIMSChatService_Async
        Inherits SDKInterfaces.IROService_Async
        Function BeginLogin(ByVal aUserID As String, ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndLogin(ByVal __AsyncResult As IAsyncResult) As String
        Function BeginLogout(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Sub EndLogout(ByVal __AsyncResult As IAsyncResult)
        Function BeginSendMessage(ByVal aMessageText As String, ByVal aDestination As String, ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Sub EndSendMessage(ByVal __AsyncResult As IAsyncResult)
        Function BeginGetLoggedUsers(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndGetLoggedUsers(ByVal __AsyncResult As IAsyncResult) As TUserInfo()
    End Interface
    ''' <summary>
    ''' Inherits IDataAbstractService, so these members are added to the standard Data Abstract
    ''' calls rather than replacing them.
    ''' </summary>
    Public Interface ISmartIMSService
        Inherits RemObjects.DataAbstract.Server.IDataAbstractService
        ''' <summary>
        ''' The result comes back as a Binary payload rather than typed rows. Unlike the XML
        ''' variants below, this method takes no connection string.
        ''' </summary>
        Function CustomSQLGetData(ByVal aSQLText As String, ByVal aIncludeSchema As Boolean, ByVal aMaxRecords As Integer) As RemObjects.SDK.Types.Binary
        Function CompressDataToFile(ByVal aSQLText As String, ByVal aFileName As String, ByVal aConnectionString As String) As Boolean
        Function CompressDataToRecord(ByVal aSQLText As String, ByVal aFileName As String, ByVal aFileSource As String, ByVal aConnectionString As String) As Boolean
        Function CustomSQLExecuteCommand(ByVal aSQLText As String) As Integer
        Function GetFileList() As TFileInfo()
        ''' <summary>
        ''' DownloadFilePart fetches a listed file in pieces sized by PartSize and numbered by
        ''' PartNo, as an alternative to DownloadFile, which returns the whole content in one call.
        ''' </summary>
        Function DownloadFilePart(ByVal FileName As String, ByVal PartNo As Integer, ByVal PartSize As Integer) As RemObjects.SDK.Types.Binary
        Function DownloadFile(ByVal FileName As String) As RemObjects.SDK.Types.Binary
        Sub RemoveFile(ByVal FileName As String)
        Function GetSystemVersion() As String
        ''' <summary>
        ''' Each CheckProduct, CheckCover and CheckServiceProvider method returns one field, so
        ''' reading many fields costs one remote call apiece. GetDynamodLicenseInfo returns a
        ''' TDynamodLicenseInfo in a single call.
        ''' </summary>
        Function CheckProductIsActivate() As Boolean
        Function CheckProductRegisteredToCompanyName() As String
        Function CheckProductRegisteredToCompanyROC() As String
        Function CheckProductSerialKey() As String
        Function CheckProductActivationDate() As Date
        Function CheckProductExpiryDate() As Date
        Function CheckProductIsExpired() As Boolean
        Function CheckProductLicenseType() As String
        Function CheckProductCountryName() As String
        Function CheckProductLicenseUserCount() As Integer
        Function CheckProductAllow_Business_Intelligence() As Boolean
        Function CheckProductAllow_Promotion() As Boolean
        Function CheckProductIsBlock() As Boolean
        Function CheckProductBlockFromDate() As Date
        Function CheckProductBlockMessage() As String
        Function CheckCoverIsSubscribe() As Boolean
        Function CheckCoverSerialKey() As String
        Function CheckCoverActivateDate() As Date
        Function CheckCoverExpiryDate() As Date
        Function CheckCoverDaysToExpire() As Integer
        Function CheckCoverYearVersion() As Integer
        Function CheckServiceProviderName() As String
        Function CheckServiceProviderContactPerson() As String
        Function CheckServiceProviderTelephone() As String
        Function CheckServiceProviderFax() As String
        Function CheckServiceProviderEmail() As String
        Function CheckServiceProviderWebSite() As String
        Function CheckEldeNixWebSite() As String
        Function CheckCoverDateIsValid() As Boolean
        Function CheckLicense() As Integer
        Function CheckLicenseUserCount() As Integer
        Function CheckLicenseExpiryDate() As Date
        Function GetSessionUserList() As TUserInfo()
        Function GetSessionUserStringList() As String
        Sub SendRequestForApproval(ByVal aTransactionID As String)
        Sub SendRespondForApproval(ByVal aTransactionID As String)
        ''' <summary>
        ''' Both XML methods take their own connection string. They differ only in whether the
        ''' result is an XmlNode or a String.
        ''' </summary>
        Function CustomSQLGetXML(ByVal aSQLText As String, ByVal aConnectionString As String) As System.Xml.XmlNode
        Function CustomSQLGetXMLString(ByVal aSQLText As String, ByVal aConnectionString As String) As String
        Function CustomSQLClientCommand(ByVal aSQLText As String, ByVal aConnectionString As String) As String
        ''' <summary>
        ''' User counts are split by three tiers and three modules, nine methods in all, alongside
        ''' the overall CheckLicenseUserCount.
        ''' </summary>
        Function CheckLicenseSTDAccountingUserCount() As Integer
        Function CheckLicenseSTDInventoryUserCount() As Integer
        Function CheckLicenseSTDFullUserCount() As Integer
        Function CheckLicensePROAccountingUserCount() As Integer
        Function CheckLicensePROInventoryUserCount() As Integer
        Function CheckLicensePROFullUserCount() As Integer
        Function CheckLicenseENTAccountingUserCount() As Integer
        Function CheckLicenseENTInventoryUserCount() As Integer
        Function CheckLicenseENTFullUserCount() As Integer
        Function CheckProductAllow_Stock_Matrix() As Boolean
        Function CheckProductAllow_Serial_Number() As Boolean
        Function CheckProductAllow_Subsidiary_Company() As Boolean
        Function CheckProductAllow_PurchaseGroupControl() As Boolean
        Function CheckProductAllow_PurchaseRequestControl() As Boolean
        Function CheckProductAllow_LocationControl() As Boolean
        Function CheckProductAllow_AdvanceMultiCurrency() As Boolean
        Function CheckProductAllow_MarketplaceShopify() As Boolean
        Function CheckProductAllow_MarketplaceSmartShoppe() As Boolean
        Function CheckProductAllow_MarketplaceLazada() As Boolean
        Function CheckProductAllow_Marketplace11Street() As Boolean
        Function CheckProductAllow_MarketplaceOnlineStore() As Boolean
        Function CheckProductAllow_MarketplaceShoppe2GoBasic() As Boolean
        Function CheckProductAllow_MarketplaceShoppe2GoPlus() As Boolean
        Function CheckProductAllow_MarketplaceShoppe2GoPremium() As Boolean
        ''' <summary>
        ''' The outcome comes back three ways: the Boolean result, plus DatabaseFileName and
        ''' ErrorMessage, which are passed ByRef so the call can hand back a file name and an error
        ''' text.
        ''' </summary>
        Function BackupDatabase(ByVal ConnectionName As String, ByRef DatabaseFileName As String, ByRef ErrorMessage As String) As Boolean
        Function DatabaseBackupDirectory() As String
        Function DatabaseBackupProgress() As Integer
        Function GetDynamodLicenseInfo() As TDynamodLicenseInfo
    End Interface
End Namespace
