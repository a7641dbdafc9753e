' Base user control for one sync task. It holds the task's settings and last-run state as plain
' properties, and it exposes empty overridable hooks that subclasses fill with the real work. The
' Do...Now methods run nothing themselves. They only stamp ProcessNextRunTime with the current
' time and choose the trigger method and the download-all flag, which a subclass reads when its
' StartProcess runs.
Imports System.ComponentModel

Public Class SmartSyncControl

#Region "Public Declaration"

    ''' <summary>
    ''' The member name, via ToString, is written as the trigger method of a sync log record, so
    ''' renaming a member changes the stored text.
    ''' </summary>
    Public Enum ProcessTriggerMethodEnum
        Auto
        Manual
        ManualDownloadAll
    End Enum

    ''' <summary>
    ''' Also stored by name as the sync status; the purchase-history subclass picks Failed whenever
    ''' its run collected any error text.
    ''' </summary>
    Public Enum ProcessStatusEnum
        Success
        Failed
    End Enum


#Region "AcClientSocketSyncID, please update this coding to Fn_GetAcClientSocketSyncDesc while Add new Enum"
    ''' <summary>
    ''' A subclass sets AcClientSocketSyncID to a member's name (for example POSPurHistorySource),
    ''' not its number, and sends that name to the database, so names must stay stable; the explicit
    ''' numbers run 1 to 58 without gaps, so a new member would take 59.
    ''' </summary>
    Public Enum AcClientSocketSyncIDEnum

        POSCashCountType = 1
        POSDiscountReason = 2
        POSDiscountType = 3
        POSGHLCardType = 4
        POSMenu = 5
        POSModifier = 6
        POSNews = 7
        POSPaymentType = 8
        Promotion = 9
        StockCompany = 10
        StockImage = 11
        POSUser = 12
        TimeAttendance = 13
        StaffMeal = 14
        CashCount = 15
        CashInOut = 16
        CashSales = 17
        Member = 18
        ConfirmSales = 19
        Voucher = 20
        ClientSocketScript = 21
        POSConfiguration = 22
        Salesman = 23
        Quotation = 24
        SalesOrder = 25
        DeliveryOrder = 26
        DeliveryReturn = 27
        CustomerInvoice = 28
        PurchaseRequest = 29
        StockBrand = 30
        StockGroup = 31
        StockCategory = 32
        StockColor = 33
        StockSize = 34
        StockUDGroup1 = 35
        StockUDGroup2 = 36
        StockUDGroup3 = 37
        StockUOM = 38
        Company = 39
        Location = 40
        AcTerm = 41
        AcArea = 42
        AcCusGroup = 43
        AcCusUDGroup = 44
        AcSalesmanGroup = 45
        AcSalesman = 46
        AcCurrency = 47
        AcMemberEthnic = 48
        AcMemberIncome = 49
        AcMemberOccupation = 50
        Customer = 51
        StockBarcode = 52
        AcSupGroup = 53
        AcSupUDGroup = 54
        Supplier = 55
        StockBOM = 56
        StockMatrix = 57
        POSPurHistorySource = 58


    End Enum
#End Region

#End Region

#Region "Public Property"


    Private FProcessAutoRunEnabled As Boolean
    Public Property ProcessAutoRunEnabled() As Boolean
        Get
            Return FProcessAutoRunEnabled
        End Get
        Set(ByVal Value As Boolean)
            FProcessAutoRunEnabled = Value
        End Set
    End Property


    Private FProcessAutoRunInMinute As Integer
    Public Property ProcessAutoRunInMinute() As Integer
        Get
            Return FProcessAutoRunInMinute
        End Get
        Set(ByVal Value As Integer)
            FProcessAutoRunInMinute = Value
        End Set
    End Property

    ''' <summary>
    ''' Every Do...Now method sets this to Now to mark the task as due at once.
    ''' </summary>
    Private FProcessNextRunTime As DateTime
    Public Property ProcessNextRunTime() As DateTime
        Get
            Return FProcessNextRunTime
        End Get
        Set(ByVal Value As DateTime)
            FProcessNextRunTime = Value
        End Set
    End Property

    Private FProcessStartTime As DateTime
    Public Property ProcessStartTime() As DateTime
        Get
            Return FProcessStartTime
        End Get
        Set(ByVal Value As DateTime)
            FProcessStartTime = Value
        End Set
    End Property

    Private FProcessEndTime As DateTime
    Public Property ProcessEndTime() As DateTime
        Get
            Return FProcessEndTime
        End Get
        Set(ByVal Value As DateTime)
            FProcessEndTime = Value
        End Set
    End Property

    ''' <summary>
    ''' This is True only after DoDownloadAllNow, and the other Do...Now methods reset it, so a
    ''' later manual update does not repeat a full download; a subclass passes it to its sync
    ''' adapter.
    ''' </summary>
    Private FProcessIsDownloadAll As Boolean
    Public Property ProcessIsDownloadAll() As Boolean
        Get
            Return FProcessIsDownloadAll
        End Get
        Set(ByVal Value As Boolean)
            FProcessIsDownloadAll = Value
        End Set
    End Property

    Private FProcessLogDetail As String
    Public Property ProcessLogDetail() As String
        Get
            Return FProcessLogDetail
        End Get
        Set(ByVal Value As String)
            FProcessLogDetail = Value
        End Set
    End Property

    ''' <summary>
    ''' This starts as Nothing in this class; the purchase-history subclass appends a run's error
    ''' text to it, so it must be assigned before a run that produces errors.
    ''' </summary>
    Private FProcessLog As SmartAccErrMsgList
    Public Property ProcessLog() As SmartAccErrMsgList
        Get
            Return FProcessLog
        End Get
        Set(ByVal Value As SmartAccErrMsgList)
            FProcessLog = Value
        End Set
    End Property


    Private FProcessStatus As ProcessStatusEnum
    Public Property ProcessStatus() As ProcessStatusEnum
        Get
            Return FProcessStatus
        End Get
        Set(ByVal Value As ProcessStatusEnum)
            FProcessStatus = Value
        End Set
    End Property

    Private FProcessTriggerMethod As ProcessTriggerMethodEnum
    Public Property ProcessTriggerMethod() As ProcessTriggerMethodEnum
        Get
            Return FProcessTriggerMethod
        End Get
        Set(ByVal Value As ProcessTriggerMethodEnum)
            FProcessTriggerMethod = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds the name of an AcClientSocketSyncIDEnum member as text, set in a subclass constructor.
    ''' </summary>
    Private FAcClientSocketSyncID As String
    Public Property AcClientSocketSyncID() As String
        Get
            Return FAcClientSocketSyncID
        End Get
        Set(ByVal Value As String)
            FAcClientSocketSyncID = Value
        End Set
    End Property

#End Region

#Region "Constructor"

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.


    End Sub

#End Region

#Region "Protected Method"

    ''' <summary>
    ''' Stamps the start time and processes pending window messages so the control can repaint
    ''' before long work runs on the UI thread; SetProcessEnd does the same for the end time.
    ''' </summary>
    Protected Overridable Sub SetProcessStart()
        ProcessStartTime = Now
        Application.DoEvents()
    End Sub

    Protected Overridable Sub SetProcessEnd()
        ProcessEndTime = Now
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Empty overridable hook; the purchase-history subclass overrides only StartProcess, so this
    ''' and AfterProcess do nothing for it.
    ''' </summary>
    Protected Overridable Sub BeforeProcess()

    End Sub

    Protected Overridable Sub StartProcess()

    End Sub

    Protected Overridable Sub AfterProcess()

    End Sub

#End Region

#Region "Do Process Now"
    ''' <summary>
    ''' Schedules an ordinary manual run: it clears the download-all flag, marks the task due now
    ''' and records Manual as the trigger; DoProcessNow and DoUpdateNow below do exactly the same.
    ''' </summary>
    Protected Overridable Sub DoUploadNow()
        ProcessIsDownloadAll = False
        ProcessNextRunTime = Now
        ProcessTriggerMethod = ProcessTriggerMethodEnum.Manual
    End Sub

    Protected Overridable Sub DoProcessNow()
        ProcessIsDownloadAll = False
        ProcessNextRunTime = Now
        ProcessTriggerMethod = ProcessTriggerMethodEnum.Manual
    End Sub

    Protected Overridable Sub DoUpdateNow()
        ProcessIsDownloadAll = False
        ProcessNextRunTime = Now
        ProcessTriggerMethod = ProcessTriggerMethodEnum.Manual
    End Sub

    ''' <summary>
    ''' Schedules a full manual run: the flag makes a subclass ask its adapter for all data, and the
    ''' trigger is logged as ManualDownloadAll instead of Manual.
    ''' </summary>
    Protected Overridable Sub DoDownloadAllNow()
        ProcessIsDownloadAll = True
        ProcessNextRunTime = Now
        ProcessTriggerMethod = ProcessTriggerMethodEnum.ManualDownloadAll
    End Sub

#End Region


End Class
