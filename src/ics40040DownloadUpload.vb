''' <summary>
''' Opens the download/upload synchronization screen. On load it reads the current sub-company's
''' sync settings into a table shared through SmartSyncControlBase, then has each sync control load
''' its own settings from that table. IsFormOpened is false from construction until the form is
''' first shown, and turns false again once closing starts. Load, Shown and FormClosing each write
''' an audit entry. If reading the settings fails, the main screen's database-connection label is
''' shown and this form closes itself.
''' </summary>
Public Class ics40040DownloadUpload

    Private FIsFormOpened As Boolean

    Public Property IsFormOpened() As Boolean
        Get
            Return FIsFormOpened
        End Get
        Set(ByVal value As Boolean)
            FIsFormOpened = value
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
        IsFormOpened = False
    End Sub

    Private Sub ics40040DownloadUpload_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' Skips the database work when the form is hosted in the designer.
        If Not Me.DesignMode Then
            InitSynchronize()

            ' Audit Trail
            SmartFileLogger.Instance().WriteToLog("Form Load", "Download/Upload Screen")
        End If
    End Sub

    Private Sub InitSynchronize()
        ' Lets pending window messages run before the blocking query.
        Application.DoEvents()

        Try

            Dim lMsgList As New SmartAccErrMsgList
            Dim lCmd As New SmartCommand( _
                "SELECT a.SyncAutoRunInMinute, a.SyncAutoRunEnabled, a.AcClientSocketSubCompSyncID FROM AcClientSocketSubCompSyncAs a WHERE a.AcClientSocketSubCompID = @AcClientSocketSubCompID#s")
            lCmd.SetParameter("AcClientSocketSubCompID", ics00000.txtAcClientSocketID.Text, True)
            ' The table is set through the class name, so it must be filled before the LoadSetting
            ' calls below, which depend on it.
            SmartSyncControlBase.dtSetting = lCmd.ExecuteDataTable(lMsgList)
            ' Query errors arrive in the message list rather than as exceptions, so they are
            ' rethrown here to reach the Catch.
            If lMsgList.Count > 0 Then
                Throw New ApplicationException("Exception Occured: " & lMsgList.Text)
            End If

            MyIcs80010SyncSubCompStock.LoadSetting()
            MyIcs80020SyncSubCompCustomer.LoadSetting()
            MyIcs80030SyncSubCompStockImage.LoadSetting()
            MyIcs80040SyncSubCompSupplier.LoadSetting()
            MyIcs80050SyncSubCompStockBOM.LoadSetting()
            MyIcs80060SyncSubCompStockMatrix.LoadSetting()
            MyIcs80070SyncSubCompPOSPurchaseHistorySource.LoadSetting()

        Catch ex As Exception
            ics00000.lblConnectDatabase.Visible = True

            Me.Close()
            Exit Sub
        End Try
    End Sub

    Private Sub ProcessAllUploadsNow()
    End Sub

    Private Sub ProcessAllUpdatesNow()
    End Sub

    Private Sub btnProcessAllUpdates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProcessAllUpdates.Click
        ProcessAllUpdatesNow()

        ' Both buttons end by switching to the sync process tab.
        xtabMain.SelectedTabPage = xtpSyncProcess
    End Sub

    Private Sub btnProcessAllUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProcessAllUpload.Click
        ProcessAllUploadsNow()

        xtabMain.SelectedTabPage = xtpSyncProcess
    End Sub

    Private Sub cli40040DownloadUpload_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        IsFormOpened = True

        ' Audit Trail
        SmartFileLogger.Instance().WriteToLog("Form Shown", "Download/Upload Screen")
    End Sub

    Private Sub cli40040DownloadUpload_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        IsFormOpened = False

        ' Audit Trail
        SmartFileLogger.Instance().WriteToLog("Form Closing", "Download/Upload Screen")
    End Sub

End Class
