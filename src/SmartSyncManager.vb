''' <summary>
''' Holds the settings and state of one synchronization run as plain properties, and maps two
''' enumerations to display names. The method and status are kept as strings, so callers can store
''' in them the text from GetSynchronizeMethodName and GetSynchronizeStatusName. DoIt runs
''' BeforeDoIt and then AfterDoIt, and both of those have empty bodies.
''' </summary>
Public Class SmartSyncManager

#Region "..:: Shared Property "

    Private FTransactionID As String
    Private FIsDownloadAll As Boolean
    Private FIsAutoSync As Boolean
    ''' <summary>
    ''' Stored as a Double, so fractional minutes such as 0.5 are kept as given; nothing in this
    ''' class checks the range or reads the value.
    ''' </summary>
    Private FAutoSyncInMinute As Double
    Private FSynchronizeMethod As String
    Private FSynchronizeStatus As String

    Public Property IsDownloadAll() As Boolean
        Get
            Return FIsDownloadAll
        End Get
        Set(ByVal value As Boolean)
            FIsDownloadAll = value
        End Set
    End Property

    Public Property IsAutoSync() As Boolean
        Get
            Return FIsAutoSync
        End Get
        Set(ByVal value As Boolean)
            FIsAutoSync = value
        End Set
    End Property

    Public Property AutoSyncInMinute() As Double
        Get
            Return FAutoSyncInMinute
        End Get
        Set(ByVal value As Double)
            FAutoSyncInMinute = value
        End Set
    End Property

    Public Property SynchronizeMethod() As String
        Get
            Return FSynchronizeMethod
        End Get
        Set(ByVal value As String)
            FSynchronizeMethod = value
        End Set
    End Property

    Public Property SynchronizeStatus() As String
        Get
            Return FSynchronizeStatus
        End Get
        Set(ByVal value As String)
            FSynchronizeStatus = value
        End Set
    End Property

    Public Property TransactionID() As String
        Get
            Return FTransactionID
        End Get
        Set(ByVal value As String)
            FTransactionID = value
        End Set
    End Property

    Public Enum SynchronizeStatusEnum
        Processing = 1
        Success = 2
        Failure = 3
    End Enum

    Public Enum SynchronizeMethodEnum
        ManualDownload = 1
        ManualUpload = 2
        Automatic = 3
    End Enum

    Public Shared Function GetSynchronizeStatusName(ByVal enumSynchronizeStatus As SynchronizeStatusEnum) As String
        Select Case enumSynchronizeStatus
            Case SynchronizeStatusEnum.Processing
                Return "Processing"
            Case SynchronizeStatusEnum.Success
                Return "Success"
            Case SynchronizeStatusEnum.Failure
                Return "Failure"
            ' Values outside the enumeration, such as CType(0, SynchronizeStatusEnum), fall back
            ' to "Processing".
            Case Else
                Return "Processing"
        End Select
    End Function

    Public Shared Function GetSynchronizeMethodName(ByVal enumSynchronizeMethod As SynchronizeMethodEnum) As String
        Select Case enumSynchronizeMethod
            Case SynchronizeMethodEnum.ManualDownload
                Return "Manual Download"
            Case SynchronizeMethodEnum.ManualUpload
                Return "Manual Upload"
            Case SynchronizeMethodEnum.Automatic
                Return "Automatic"
            ' Out-of-range values, such as CType(9, SynchronizeMethodEnum), fall back to
            ' "Automatic"; the names of the two manual members contain a space.
            Case Else
                Return "Automatic"
        End Select
    End Function

#End Region

    Private Sub BeforeDoIt()

    End Sub

    ''' <summary>
    ''' BeforeDoIt runs before AfterDoIt. AfterDoIt is also Public, so it can be called on its own
    ''' without the before step.
    ''' </summary>
    Public Sub DoIt()
        BeforeDoIt()

        AfterDoIt()
    End Sub

    Public Sub AfterDoIt()

    End Sub

End Class
