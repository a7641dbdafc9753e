Namespace AccLibrary

    ''' <summary>
    ''' One server socket connection as the settings file holds it: where the server listens, which
    ''' of its databases to log in to and with which user.
    ''' </summary>
    Public Class AcServerConnection
        Public Property AcServerIPHost As String = String.Empty
        Public Property AcServerPort As String = String.Empty
        Public Property AcServerProtocol As String = String.Empty
        Public Property AcServerDatabase As String = String.Empty
        Public Property AcServerUserName As String = String.Empty
        Public Property AcServerPassword As String = String.Empty
        Public Property AcCompanyID As String = String.Empty
    End Class

    ''' <summary>
    ''' The branch's stock copy options, each "Y" or "N": whether a new or changed stock takes
    ''' headquarters' cost and prices.
    ''' </summary>
    Public Class AcSubCompSyncStockSetting
        Public Property CopyIfNewStockCost As String = "N"
        Public Property CopyIfNewStockPrice1 As String = "N"
        Public Property CopyIfNewStockPrice2 As String = "N"
        Public Property CopyIfNewStockPrice3 As String = "N"
        Public Property CopyIfNewStockPrice4 As String = "N"
        Public Property CopyIfNewStockPrice5 As String = "N"
        Public Property CopyIfChangeStockCost As String = "N"
        Public Property CopyIfChangeStockPrice1 As String = "N"
        Public Property CopyIfChangeStockPrice2 As String = "N"
        Public Property CopyIfChangeStockPrice3 As String = "N"
        Public Property CopyIfChangeStockPrice4 As String = "N"
        Public Property CopyIfChangeStockPrice5 As String = "N"
    End Class

End Namespace
