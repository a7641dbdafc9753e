' Declares asynchronous service contracts as Begin/End method pairs built on IAsyncResult, plus a
' login contract with its own asynchronous mirror. Each Begin method takes the operation's
' arguments followed by an AsyncCallback and a caller state object, and returns an IAsyncResult.
' The matching End method takes that same IAsyncResult and gives back the result, so every call
' must be started with Begin and finished with End on the token it produced. The return value, any
' ByRef outputs and any failure reach the caller at the End call. Binary and the base interfaces
' come from the imported RemObjects namespaces, and the interfaces themselves hold no state.
Imports RemObjects.SDK.Types
Imports RemObjects.DataAbstract.Server

Namespace SmartIMSLibrary

    ''' <summary>
    ''' Extends IDataAbstractService_Async, so an implementer must supply the inherited base
    ''' operations as Begin/End pairs alongside the ones listed here. Every pair follows the same
    ''' shape: the trailing __Callback and __UserData parameters are not part of the operation's own
    ''' input.
    ''' </summary>
    Public Interface ISmartIMSService_Async
        Inherits IDataAbstractService_Async
        ''' <summary>
        ''' Sends raw SQL text together with aIncludeSchema and aMaxRecords. The contract does not
        ''' say how the returned bytes are laid out, or what a zero or negative aMaxRecords means;
        ''' the implementing class decides both.
        ''' </summary>
        Function BeginCustomSQLGetData(ByVal aSQLText As String, ByVal aIncludeSchema As Boolean, ByVal aMaxRecords As Integer, ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        ''' <summary>
        ''' Must receive the IAsyncResult returned by BeginCustomSQLGetData. The Binary result is
        ''' only available once this call returns.
        ''' </summary>
        Function EndCustomSQLGetData(ByVal __AsyncResult As IAsyncResult) As Binary
        ''' <summary>
        ''' Unlike the CustomSQLGetData pair, this one takes an explicit connection string as well
        ''' as a target file name. The three string arguments are positional, so passing them in the
        ''' wrong order still compiles.
        ''' </summary>
        Function BeginCompressDataToFile(ByVal aSQLText As String, ByVal aFileName As String, ByVal aConnectionString As String, ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        ''' <summary>
        ''' Reports the outcome only as a Boolean, so no detail beyond true or false comes back
        ''' through the return value.
        ''' </summary>
        Function EndCompressDataToFile(ByVal __AsyncResult As IAsyncResult) As Boolean
        ''' <summary>
        ''' Adds aFileSource between aFileName and aConnectionString. All four data arguments are
        ''' Strings, so a misordered call compiles silently and sends the wrong values.
        ''' </summary>
        Function BeginCompressDataToRecord(ByVal aSQLText As String, ByVal aFileName As String, ByVal aFileSource As String, ByVal aConnectionString As String, ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCompressDataToRecord(ByVal __AsyncResult As IAsyncResult) As Boolean
        ''' <summary>
        ''' Takes only the SQL text, with no connection string or record limit, which sets it apart
        ''' from the pairs above.
        ''' </summary>
        Function BeginCustomSQLExecuteCommand(ByVal aSQLText As String, ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        ''' <summary>
        ''' The meaning of the returned Integer is fixed by the implementation, not by this
        ''' signature.
        ''' </summary>
        Function EndCustomSQLExecuteCommand(ByVal __AsyncResult As IAsyncResult) As Integer
        ''' <summary>
        ''' Needs no input besides the callback and state object; the list arrives as a TFileInfo
        ''' array when the End call runs.
        ''' </summary>
        Function BeginGetFileList(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndGetFileList(ByVal __AsyncResult As IAsyncResult) As TFileInfo()
        ''' <summary>
        ''' FileName, PartNo and PartSize are passed in that order. Both numbers are Integers, so
        ''' swapping PartNo and PartSize still compiles but asks for a different slice.
        ''' </summary>
        Function BeginDownloadFilePart(ByVal FileName As String, ByVal PartNo As Integer, ByVal PartSize As Integer, ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndDownloadFilePart(ByVal __AsyncResult As IAsyncResult) As Binary
        ''' <summary>
        ''' Asks for the whole named file in a single Binary, in contrast to the part-by-part pair
        ''' above.
        ''' </summary>
        Function BeginDownloadFile(ByVal FileName As String, ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndDownloadFile(ByVal __AsyncResult As IAsyncResult) As Binary
        Function BeginRemoveFile(ByVal FileName As String, ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        ''' <summary>
        ''' Declared as a Sub because there is nothing to return. The caller still has to call it to
        ''' finish the operation and to receive any failure it raised.
        ''' </summary>
        Sub EndRemoveFile(ByVal __AsyncResult As IAsyncResult)
        Function BeginGetSystemVersion(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndGetSystemVersion(ByVal __AsyncResult As IAsyncResult) As String
        ''' <summary>
        ''' The CheckProduct pairs through EndCheckProductBlockMessage take no input and each return
        ''' a single field of differing type. Reading several fields therefore means one full
        ''' Begin/End round per field.
        ''' </summary>
        Function BeginCheckProductIsActivate(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckProductIsActivate(ByVal __AsyncResult As IAsyncResult) As Boolean
        Function BeginCheckProductRegisteredToCompanyName(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckProductRegisteredToCompanyName(ByVal __AsyncResult As IAsyncResult) As String
        Function BeginCheckProductRegisteredToCompanyROC(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckProductRegisteredToCompanyROC(ByVal __AsyncResult As IAsyncResult) As String
        Function BeginCheckProductSerialKey(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckProductSerialKey(ByVal __AsyncResult As IAsyncResult) As String
        ''' <summary>
        ''' The activation and expiry dates come back as Date values, while the matching IsExpired
        ''' flag is a separate Boolean pair.
        ''' </summary>
        Function BeginCheckProductActivationDate(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckProductActivationDate(ByVal __AsyncResult As IAsyncResult) As Date
        Function BeginCheckProductExpiryDate(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckProductExpiryDate(ByVal __AsyncResult As IAsyncResult) As Date
        Function BeginCheckProductIsExpired(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckProductIsExpired(ByVal __AsyncResult As IAsyncResult) As Boolean
        Function BeginCheckProductLicenseType(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckProductLicenseType(ByVal __AsyncResult As IAsyncResult) As String
        Function BeginCheckProductCountryName(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckProductCountryName(ByVal __AsyncResult As IAsyncResult) As String
        ''' <summary>
        ''' Returns the licensed user count as an Integer. The per-tier counts further down are
        ''' separate pairs.
        ''' </summary>
        Function BeginCheckProductLicenseUserCount(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckProductLicenseUserCount(ByVal __AsyncResult As IAsyncResult) As Integer
        Function BeginCheckProductAllow_Business_Intelligence(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckProductAllow_Business_Intelligence(ByVal __AsyncResult As IAsyncResult) As Boolean
        Function BeginCheckProductAllow_Promotion(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckProductAllow_Promotion(ByVal __AsyncResult As IAsyncResult) As Boolean
        Function BeginCheckProductIsBlock(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckProductIsBlock(ByVal __AsyncResult As IAsyncResult) As Boolean
        Function BeginCheckProductBlockFromDate(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckProductBlockFromDate(ByVal __AsyncResult As IAsyncResult) As Date
        Function BeginCheckProductBlockMessage(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckProductBlockMessage(ByVal __AsyncResult As IAsyncResult) As String
        ''' <summary>
        ''' The CheckCover pairs follow the same shape as the product checks: no input, and one
        ''' typed value per End call.
        ''' </summary>
        Function BeginCheckCoverIsSubscribe(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckCoverIsSubscribe(ByVal __AsyncResult As IAsyncResult) As Boolean
        Function BeginCheckCoverSerialKey(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckCoverSerialKey(ByVal __AsyncResult As IAsyncResult) As String
        Function BeginCheckCoverActivateDate(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckCoverActivateDate(ByVal __AsyncResult As IAsyncResult) As Date
        Function BeginCheckCoverExpiryDate(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckCoverExpiryDate(ByVal __AsyncResult As IAsyncResult) As Date
        ''' <summary>
        ''' The days remaining and the year version both come back as Integers, unlike the
        ''' Date-typed activation and expiry pairs beside them.
        ''' </summary>
        Function BeginCheckCoverDaysToExpire(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckCoverDaysToExpire(ByVal __AsyncResult As IAsyncResult) As Integer
        Function BeginCheckCoverYearVersion(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckCoverYearVersion(ByVal __AsyncResult As IAsyncResult) As Integer
        ''' <summary>
        ''' The service provider pairs each return one String contact field. The contract sets no
        ''' format for these strings.
        ''' </summary>
        Function BeginCheckServiceProviderName(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckServiceProviderName(ByVal __AsyncResult As IAsyncResult) As String
        Function BeginCheckServiceProviderContactPerson(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckServiceProviderContactPerson(ByVal __AsyncResult As IAsyncResult) As String
        Function BeginCheckServiceProviderTelephone(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckServiceProviderTelephone(ByVal __AsyncResult As IAsyncResult) As String
        Function BeginCheckServiceProviderFax(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckServiceProviderFax(ByVal __AsyncResult As IAsyncResult) As String
        Function BeginCheckServiceProviderEmail(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckServiceProviderEmail(ByVal __AsyncResult As IAsyncResult) As String
        Function BeginCheckServiceProviderWebSite(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckServiceProviderWebSite(ByVal __AsyncResult As IAsyncResult) As String
        Function BeginCheckSmartAccWebSite(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckSmartAccWebSite(ByVal __AsyncResult As IAsyncResult) As String
        ''' <summary>
        ''' Returns a single Boolean about the cover date, separate from the expiry Date pair above.
        ''' </summary>
        Function BeginCheckCoverDateIsValid(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckCoverDateIsValid(ByVal __AsyncResult As IAsyncResult) As Boolean
        ''' <summary>
        ''' Returns an Integer rather than a Boolean, so a caller cannot treat it as a plain pass or
        ''' fail flag without knowing the implementer's codes.
        ''' </summary>
        Function BeginCheckLicense(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckLicense(ByVal __AsyncResult As IAsyncResult) As Integer
        Function BeginCheckLicenseUserCount(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckLicenseUserCount(ByVal __AsyncResult As IAsyncResult) As Integer
        Function BeginCheckLicenseExpiryDate(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckLicenseExpiryDate(ByVal __AsyncResult As IAsyncResult) As Date
        ''' <summary>
        ''' Gives back the session users as a TUserInfo array. The following pair returns the same
        ''' subject as one String instead.
        ''' </summary>
        Function BeginGetSessionUserList(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndGetSessionUserList(ByVal __AsyncResult As IAsyncResult) As TUserInfo()
        Function BeginGetSessionUserStringList(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndGetSessionUserStringList(ByVal __AsyncResult As IAsyncResult) As String
        ''' <summary>
        ''' Both approval pairs take only a transaction ID string and end in a Sub. Completion and
        ''' errors are visible only by calling the End method.
        ''' </summary>
        Function BeginSendRequestForApproval(ByVal aTransactionID As String, ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Sub EndSendRequestForApproval(ByVal __AsyncResult As IAsyncResult)
        Function BeginSendRespondForApproval(ByVal aTransactionID As String, ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Sub EndSendRespondForApproval(ByVal __AsyncResult As IAsyncResult)
        ''' <summary>
        ''' Runs SQL against an explicit connection string and returns the result as a
        ''' System.Xml.XmlNode. The next pair returns a String for the same inputs.
        ''' </summary>
        Function BeginCustomSQLGetXML(ByVal aSQLText As String, ByVal aConnectionString As String, ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCustomSQLGetXML(ByVal __AsyncResult As IAsyncResult) As System.Xml.XmlNode
        Function BeginCustomSQLGetXMLString(ByVal aSQLText As String, ByVal aConnectionString As String, ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCustomSQLGetXMLString(ByVal __AsyncResult As IAsyncResult) As String
        ''' <summary>
        ''' Takes the same SQL and connection string inputs as the XML pairs, but the meaning of its
        ''' String result is left to the implementer.
        ''' </summary>
        Function BeginCustomSQLClientCommand(ByVal aSQLText As String, ByVal aConnectionString As String, ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCustomSQLClientCommand(ByVal __AsyncResult As IAsyncResult) As String
        ''' <summary>
        ''' The nine pairs from here through EndCheckLicenseENTFullUserCount cover three tiers (STD,
        ''' PRO, ENT) times three scopes (Accounting, Inventory, Full). Each pair returns one
        ''' Integer count, so filling a full table takes nine round trips.
        ''' </summary>
        Function BeginCheckLicenseSTDAccountingUserCount(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckLicenseSTDAccountingUserCount(ByVal __AsyncResult As IAsyncResult) As Integer
        Function BeginCheckLicenseSTDInventoryUserCount(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckLicenseSTDInventoryUserCount(ByVal __AsyncResult As IAsyncResult) As Integer
        Function BeginCheckLicenseSTDFullUserCount(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckLicenseSTDFullUserCount(ByVal __AsyncResult As IAsyncResult) As Integer
        Function BeginCheckLicensePROAccountingUserCount(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckLicensePROAccountingUserCount(ByVal __AsyncResult As IAsyncResult) As Integer
        Function BeginCheckLicensePROInventoryUserCount(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckLicensePROInventoryUserCount(ByVal __AsyncResult As IAsyncResult) As Integer
        Function BeginCheckLicensePROFullUserCount(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckLicensePROFullUserCount(ByVal __AsyncResult As IAsyncResult) As Integer
        Function BeginCheckLicenseENTAccountingUserCount(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckLicenseENTAccountingUserCount(ByVal __AsyncResult As IAsyncResult) As Integer
        Function BeginCheckLicenseENTInventoryUserCount(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckLicenseENTInventoryUserCount(ByVal __AsyncResult As IAsyncResult) As Integer
        Function BeginCheckLicenseENTFullUserCount(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckLicenseENTFullUserCount(ByVal __AsyncResult As IAsyncResult) As Integer
        ''' <summary>
        ''' The Allow pairs from here to the end of the marketplace group each return one Boolean
        ''' flag and take no input. They extend the two Allow pairs declared earlier in the
        ''' interface.
        ''' </summary>
        Function BeginCheckProductAllow_Stock_Matrix(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckProductAllow_Stock_Matrix(ByVal __AsyncResult As IAsyncResult) As Boolean
        Function BeginCheckProductAllow_Serial_Number(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckProductAllow_Serial_Number(ByVal __AsyncResult As IAsyncResult) As Boolean
        Function BeginCheckProductAllow_Subsidiary_Company(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckProductAllow_Subsidiary_Company(ByVal __AsyncResult As IAsyncResult) As Boolean
        Function BeginCheckProductAllow_PurchaseGroupControl(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckProductAllow_PurchaseGroupControl(ByVal __AsyncResult As IAsyncResult) As Boolean
        Function BeginCheckProductAllow_PurchaseRequestControl(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckProductAllow_PurchaseRequestControl(ByVal __AsyncResult As IAsyncResult) As Boolean
        Function BeginCheckProductAllow_LocationControl(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckProductAllow_LocationControl(ByVal __AsyncResult As IAsyncResult) As Boolean
        Function BeginCheckProductAllow_AdvanceMultiCurrency(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckProductAllow_AdvanceMultiCurrency(ByVal __AsyncResult As IAsyncResult) As Boolean
        ''' <summary>
        ''' The marketplace flags are independent pairs; nothing in the contract ties one flag's
        ''' value to another's.
        ''' </summary>
        Function BeginCheckProductAllow_MarketplaceShopify(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckProductAllow_MarketplaceShopify(ByVal __AsyncResult As IAsyncResult) As Boolean
        Function BeginCheckProductAllow_MarketplaceSmartShoppe(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckProductAllow_MarketplaceSmartShoppe(ByVal __AsyncResult As IAsyncResult) As Boolean
        Function BeginCheckProductAllow_MarketplaceLazada(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckProductAllow_MarketplaceLazada(ByVal __AsyncResult As IAsyncResult) As Boolean
        Function BeginCheckProductAllow_Marketplace11Street(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckProductAllow_Marketplace11Street(ByVal __AsyncResult As IAsyncResult) As Boolean
        Function BeginCheckProductAllow_MarketplaceOnlineStore(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckProductAllow_MarketplaceOnlineStore(ByVal __AsyncResult As IAsyncResult) As Boolean
        Function BeginCheckProductAllow_MarketplaceShoppe2GoBasic(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckProductAllow_MarketplaceShoppe2GoBasic(ByVal __AsyncResult As IAsyncResult) As Boolean
        Function BeginCheckProductAllow_MarketplaceShoppe2GoPlus(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckProductAllow_MarketplaceShoppe2GoPlus(ByVal __AsyncResult As IAsyncResult) As Boolean
        Function BeginCheckProductAllow_MarketplaceShoppe2GoPremium(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndCheckProductAllow_MarketplaceShoppe2GoPremium(ByVal __AsyncResult As IAsyncResult) As Boolean
        ''' <summary>
        ''' Only ConnectionName is passed when the backup starts. The file name and error text are
        ''' not inputs here.
        ''' </summary>
        Function BeginBackupDatabase(ByVal ConnectionName As String, ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        ''' <summary>
        ''' DatabaseFileName and ErrorMessage are ByRef on the End method only, so their values are
        ''' delivered when End runs. The caller passes variables in and reads them afterwards, next
        ''' to the Boolean result.
        ''' </summary>
        Function EndBackupDatabase(ByVal __AsyncResult As IAsyncResult, ByRef DatabaseFileName As String, ByRef ErrorMessage As String) As Boolean
        ''' <summary>
        ''' Returns the backup directory as a String and needs no connection name, unlike
        ''' BeginBackupDatabase.
        ''' </summary>
        Function BeginDatabaseBackupDirectory(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndDatabaseBackupDirectory(ByVal __AsyncResult As IAsyncResult) As String
        ''' <summary>
        ''' Takes no arguments and returns an Integer. This contract does not define the scale of
        ''' that number or which backup it refers to.
        ''' </summary>
        Function BeginDatabaseBackupProgress(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndDatabaseBackupProgress(ByVal __AsyncResult As IAsyncResult) As Integer
        ''' <summary>
        ''' Returns every field of the license information in one TDynamodLicenseInfo value, instead
        ''' of one pair per field as the Check pairs do.
        ''' </summary>
        Function BeginGetDynamodLicenseInfo(ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        Function EndGetDynamodLicenseInfo(ByVal __AsyncResult As IAsyncResult) As TDynamodLicenseInfo
    End Interface

    ''' <summary>
    ''' Synchronous login contract. It adds a single call to everything inherited from
    ''' IMultiDbLoginServiceV5.
    ''' </summary>
    Public Interface ISmartMultiDBLoginService
        Inherits IMultiDbLoginServiceV5

        ''' <summary>
        ''' Maps a connection name to its connection string. The contract does not say what an
        ''' unknown name returns.
        ''' </summary>
        Function GetConnectionString(ByVal aConnectionName As String) As String
    End Interface

    ''' <summary>
    ''' Asynchronous counterpart of ISmartMultiDBLoginService, built on
    ''' IMultiDbLoginServiceV5_Async. It splits GetConnectionString into a Begin/End pair with the
    ''' same argument.
    ''' </summary>
    Public Interface ISmartMultiDBLoginService_Async
        Inherits IMultiDbLoginServiceV5_Async

        ''' <summary>
        ''' Takes the same aConnectionName as the synchronous method, followed by the callback and
        ''' state object.
        ''' </summary>
        Function BeginGetConnectionString(ByVal aConnectionName As String, ByVal __Callback As AsyncCallback, ByVal __UserData As Object) As IAsyncResult
        ''' <summary>
        ''' Must receive the IAsyncResult from BeginGetConnectionString. The connection string, or
        ''' any failure, comes back here.
        ''' </summary>
        Function EndGetConnectionString(ByVal __AsyncResult As IAsyncResult) As String
    End Interface


End Namespace
