Imports RemObjects.DataAbstract
Imports RemObjects.SDK
Imports RemObjects.SDK.Types

Public Class SmartConnectionLib
    ''' <summary>
    ''' Holds the single shared connection object; Instance creates it lazily with the defaults, and
    ''' ResetInstance can replace it or point it at another server.
    ''' </summary>
    Private Shared FInstance As SmartConnectionLib
    Private FServerURL As String
    Private FServiceName As String
    Private FSmartRemoteService As RemoteService
    ''' <summary>
    ''' This field is Shared, so every constructor call replaces the one channel used by all objects
    ''' of this class. ResetInstance also changes its TargetUrl through the shared property.
    ''' </summary>
    Private Shared FSmartClientChannel As IpHttpClientChannel
    Private FSmartMessage As BinMessage
    Private FSmartBinDataStreamer As Bin2DataStreamer
    Private FSmartRemoteAdapter As RemoteDataAdapter
    Private FSmartDynamicSQL As SmartIMSLibrary.ISmartIMSService
    Private FSmartLoginService As SmartIMSLibrary.ISmartMultiDBLoginService
    Private FSmartUserInfo As RemObjects.DataAbstract.Server.UserInfo

    Public Property ServerURL As String
        Get
            Return FServerURL
        End Get
        Set(ByVal value As String)
            FServerURL = value
        End Set
    End Property

    Public Property ServiceName As String
        Get
            Return FServiceName
        End Get
        Set(ByVal value As String)
            FServiceName = value
        End Set
    End Property

    Public Property SmartLoginService As SmartIMSLibrary.ISmartMultiDBLoginService
        Get
            Return FSmartLoginService
        End Get
        Set(ByVal value As SmartIMSLibrary.ISmartMultiDBLoginService)
            FSmartLoginService = value
        End Set
    End Property

    Public Property SmartUserInfo As RemObjects.DataAbstract.Server.UserInfo
        Get
            Return FSmartUserInfo
        End Get
        Set(ByVal value As RemObjects.DataAbstract.Server.UserInfo)
            FSmartUserInfo = value
        End Set
    End Property

    Public Property SmartRemoteService As RemoteService
        Get
            Return FSmartRemoteService
        End Get
        Set(ByVal value As RemoteService)
            FSmartRemoteService = value
        End Set
    End Property

    Public Shared Property SmartClientChannel As IpHttpClientChannel
        Get
            Return FSmartClientChannel
        End Get
        Set(ByVal value As IpHttpClientChannel)
            FSmartClientChannel = value
        End Set
    End Property

    Public Property SmartBinDataStreamer As Bin2DataStreamer
        Get
            Return FSmartBinDataStreamer
        End Get
        Set(ByVal value As Bin2DataStreamer)
            FSmartBinDataStreamer = value
        End Set
    End Property

    Public Property SmartMessage As BinMessage
        Get
            Return FSmartMessage
        End Get
        Set(ByVal value As BinMessage)
            FSmartMessage = value
        End Set
    End Property

    Public Property SmartRemoteDataAdapter As RemoteDataAdapter
        Get
            Return FSmartRemoteAdapter
        End Get
        Set(ByVal value As RemoteDataAdapter)
            FSmartRemoteAdapter = value
        End Set
    End Property

    Public Property SmartDynamicSQL As SmartIMSLibrary.ISmartIMSService
        Get
            Return FSmartDynamicSQL
        End Get
        Set(ByVal value As SmartIMSLibrary.ISmartIMSService)
            FSmartDynamicSQL = value
        End Set
    End Property

    ''' <summary>
    ''' On a fresh object both strings are Nothing, and Visual Basic treats Nothing as equal to
    ''' String.Empty, so the two defaults are always applied here. The channel and message are
    ''' configured before they are attached to the remote service, the adapter and the two service
    ''' proxies, so all of them share one channel and one message object.
    ''' </summary>
    Protected Sub New()
        If Me.ServerURL = String.Empty Then Me.ServerURL = "http://127.0.0.1:8000/bin"   'just use the default
        If Me.ServiceName = String.Empty Then Me.ServiceName = "SmartIMSService"   'just use the default
        FSmartRemoteService = New RemoteService
        FSmartClientChannel = New IpHttpClientChannel
        FSmartMessage = New BinMessage
        FSmartBinDataStreamer = New Bin2DataStreamer
        FSmartRemoteAdapter = New RemoteDataAdapter
        With FSmartClientChannel
            .TargetUrl = ServerURL
            .UseConnectionPooling = True
            .Timeout = 10 * 60     '10 minutes
        End With
        With FSmartMessage
            .UseCompression = True
            .EnforceMaxMessageSize = False
            ' 1024 * 1024 * 500 = 524,288,000 bytes, which is well inside the Integer range of
            ' 2,147,483,647.
            .MaxDecompressedMessageSize = 1024 * 1024 * 500   '=500Mb
            .MaxMessageSize = 1024 * 1024 * 500   '=500Mb
        End With
        With FSmartRemoteService
            .ServiceName = ServiceName
            .Channel = FSmartClientChannel
            .Message = FSmartMessage
        End With
        With FSmartRemoteAdapter
            .RemoteService = FSmartRemoteService
            .DataStreamer = FSmartBinDataStreamer
            .DynamicSelect = True
        End With

        FSmartDynamicSQL = SmartIMSLibrary.CoSmartIMSService.Create(FSmartMessage, FSmartClientChannel)
        ' SmartMessage and SmartClientChannel return the fields set just above, so this proxy uses
        ' the same message and channel as the one on the previous line.
        FSmartLoginService = SmartIMSLibrary.CoSmartMultiDBLoginService.Create(SmartMessage, SmartClientChannel)

    End Sub

    ''' <summary>
    ''' Same wiring as the parameterless constructor, but the caller's values are used as given. An
    ''' empty URL or service name is not replaced by a default here.
    ''' </summary>
    Protected Sub New(sTargetURL As String, sServiceName As String)
        Me.ServerURL = sTargetURL
        Me.ServiceName = sServiceName
        FSmartRemoteService = New RemoteService
        FSmartClientChannel = New IpHttpClientChannel
        FSmartMessage = New BinMessage
        FSmartBinDataStreamer = New Bin2DataStreamer
        FSmartRemoteAdapter = New RemoteDataAdapter
        With FSmartClientChannel
            .TargetUrl = ServerURL
            .UseConnectionPooling = True
            .Timeout = 10 * 60     '10 minutes
        End With
        With FSmartMessage
            .UseCompression = True
            .EnforceMaxMessageSize = False
            .MaxDecompressedMessageSize = 1024 * 1024 * 500   '=500Mb
            .MaxMessageSize = 1024 * 1024 * 500   '=500Mb
        End With
        With FSmartRemoteService
            .ServiceName = ServiceName
            .Channel = FSmartClientChannel
            .Message = FSmartMessage
        End With
        With FSmartRemoteAdapter
            .RemoteService = FSmartRemoteService
            .DataStreamer = FSmartBinDataStreamer
            .DynamicSelect = True
        End With

        FSmartDynamicSQL = SmartIMSLibrary.CoSmartIMSService.Create(FSmartMessage, FSmartClientChannel)
        FSmartLoginService = SmartIMSLibrary.CoSmartMultiDBLoginService.Create(SmartMessage, SmartClientChannel)

    End Sub

    ''' <summary>
    ''' The first call builds the object with the default URL and service name. Later calls return
    ''' that same object until ResetInstance replaces it.
    ''' </summary>
    Public Shared Function Instance() As SmartConnectionLib
        If FInstance Is Nothing Then
            FInstance = New SmartConnectionLib
        End If
        Return FInstance
    End Function

    ''' <summary>
    ''' With IsNew set to True, the current object is dropped and a new one is built from the
    ''' arguments. Otherwise, an existing object is retargeted in place: its message settings,
    ''' adapter and proxies are kept. For example, after Instance(), calling ResetInstance(url,
    ''' name) keeps the same object but points the shared channel at url.
    ''' </summary>
    Public Shared Function ResetInstance(sTargetURL As String, sServiceName As String, Optional IsNew As Boolean = False) As SmartConnectionLib
        If IsNew = True And FInstance IsNot Nothing Then
            FInstance = Nothing
        End If
        If FInstance Is Nothing Then
            FInstance = New SmartConnectionLib(sTargetURL, sServiceName)
        Else
            ' The channel is Shared, so this changes the target for every proxy and for the remote
            ' service built on it.
            With SmartClientChannel
                .TargetUrl = sTargetURL
            End With
            FInstance.ServerURL = sTargetURL
            FInstance.ServiceName = sServiceName
            ' The stored ServiceName property does not flow back into the remote service, so it is
            ' copied here explicitly.
            FInstance.SmartRemoteService.ServiceName = sServiceName
        End If
        Return FInstance
    End Function

    ''' <summary>
    ''' The server runs sSQL and returns a stream, with iMaxRecords = -1 as the default. The result
    ''' set named "SQLResult" is read from that stream into a table named sTableName. If anything
    ''' fails, the message is added to eRsc and an empty table with that name is returned. Callers
    ''' must check eRsc instead of relying on an exception, and eRsc must already exist because the
    ''' catch block calls Add on it.
    ''' </summary>
    Public Function DBGetTableFromSQL(sTableName As String, sSQL As String, ByRef eRsc As SmartAccErrMsgList, Optional iMaxRecords As Integer = -1) As DataTable
        Dim tblResult As New DataTable(sTableName)
        Try
            Me.SmartBinDataStreamer.ReadDataTable(Me.SmartDynamicSQL.CustomSQLGetData(sSQL, True, iMaxRecords), "SQLResult", tblResult, True, True)
        Catch ex As Exception
            eRsc.Add("DBGetTableFromSQL Exception with message: " & ex.Message)
        End Try
        Return tblResult
    End Function

    ''' <summary>
    ''' Returns the count reported by the server. On failure the error is appended to eRsc and the
    ''' uninitialised Integer, 0, is returned, so a result of 0 alone does not show whether the call
    ''' succeeded.
    ''' </summary>
    Public Function DBExecuteSQL(sSQL As String, ByRef eRsc As SmartAccErrMsgList) As Integer
        Dim iRowsAffected As Integer
        Try
            iRowsAffected = Me.SmartDynamicSQL.CustomSQLExecuteCommand(sSQL)
        Catch ex As Exception
            eRsc.Add("DBExecuteSQL Exception with message: " & ex.Message)
        End Try
        Return iRowsAffected
    End Function

    Public Sub GetiCenterAcSystem()
        ' The first column joins two fields. For example, a SystemVersion of X and a
        ' SystemBuildNumber of N give "X Build N".
        Dim oCmd As New SmartCommand("Select SystemVersion + ' Build ' + SystemBuildNumber AS iCenterVersion, SmartSQLClientSocketCompatibleVersion From AcSystem")
        Dim astrError As New SmartAccErrMsgList
        Dim tblDataReturn As DataTable = oCmd.ExecuteDataTable(astrError)
        ' Unlike the DB methods above, this method turns collected errors into an exception
        ' carrying the combined text of the list.
        If astrError.Count > 0 Then Throw New Exception(astrError.Text)
        ' Only the first row is used. If no rows come back, both values are set to "" so that
        ' stale values are not kept.
        If tblDataReturn.Rows.Count > 0 Then
            SmartUpdaterInfo.Instance.iCenterVersion = tblDataReturn.Rows.Item(0)("iCenterVersion")
            SmartUpdaterInfo.Instance.iCenterSocketCompatibleVersion = tblDataReturn.Rows.Item(0)("SmartSQLClientSocketCompatibleVersion")
        Else
            SmartUpdaterInfo.Instance.iCenterVersion = ""
            SmartUpdaterInfo.Instance.iCenterSocketCompatibleVersion = ""
        End If
    End Sub

End Class
