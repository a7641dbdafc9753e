''' <summary>
''' Base class for the per-table sync classes. It holds the fresh-download flag and the server rows
''' that subclasses fetch. It also answers two lookups keyed by the client socket ID: the last sync
''' date for one sync type, and the company ID. Each lookup runs a query and reads a column from the
''' first returned row.
''' </summary>
Public Class SmartSync

#Region "..:: Shared Property "

    Protected FIsFreshDownloadAll As Boolean

    Public Property IsFreshDownloadAll() As Boolean
        Get
            Return FIsFreshDownloadAll
        End Get
        Set(ByVal value As Boolean)
            FIsFreshDownloadAll = value
        End Set
    End Property

    Protected FdtServerData As DataTable

    Public Property dtServerData() As DataTable
        Get
            Return FdtServerData
        End Get
        Set(ByVal value As DataTable)
            FdtServerData = value
        End Set
    End Property

    ''' <summary>
    ''' Read from the shared SmartClientEmbeddedDB instance on every access; nothing is cached here.
    ''' </summary>
    Public ReadOnly Property AcClientSocketID() As String
        Get
            Return SmartClientEmbeddedDB.Instance.AcClientSocketID
        End Get
    End Property
#End Region

    Public Sub New()
        FIsFreshDownloadAll = False
    End Sub

    Public Function GetLastSyncDateByType(ByVal enumSyncID As SmartSyncControl.AcClientSocketSyncIDEnum) As Date
        Dim oCmd As New SmartCommand("Exec pfGetAcClientSocketSubCompSyncAsLastSyncDateByID @AcClientSocketSubCompID#s, @AcClientSocketSubCompSyncID#s")
        oCmd.SetParameter("AcClientSocketSubCompID", AcClientSocketID, True)
        ' The enum goes in by its member name, so AcArea is sent as the text "AcArea", not as its
        ' number.
        oCmd.SetParameter("AcClientSocketSubCompSyncID", enumSyncID.ToString, True)
        Dim errMsg As New SmartAccErrMsgList
        ' With no returned row, Rows(0) throws, and nothing here supplies a default date.
        Return CDate(oCmd.ExecuteDataTable(errMsg).Rows(0)("SyncDate"))
    End Function

    Public Function GetCompanyID() As String
        Dim oCmd As New SmartCommand("Select AcCompanyID FROM AcClientSocketSubComp WHERE AcClientSocketSubCompID= @AcClientSocketSubCompID#s ")
        oCmd.SetParameter("AcClientSocketSubCompID", AcClientSocketID, True)
        Dim errMsg As New SmartAccErrMsgList
        Return CStr(oCmd.ExecuteDataTable(errMsg).Rows(0)("AcCompanyID"))
    End Function

End Class
