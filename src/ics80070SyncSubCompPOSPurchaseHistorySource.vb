' Sync control for the POS purchase history source. StartProcess downloads the data through
' SyncIMSAcPOSPurchaseHistorySource and then writes one log record for the run through a stored
' procedure. The two buttons only schedule a run through the base class, and ProcessIsDownloadAll
' carries the update-or-full-download choice into the adapter.
Imports SmartFramework4v2.SmartRemoteDBProxy
Imports SmartFramework4v2.SmartDBAdapterObject
Imports SmartFramework4v2.SmartStringFilterManager.Properties
Imports SmartFramework4v2.SmartXMLFilterManager
Imports SmartFramework4v2.SmartDBCommandManager
Imports SmartFramework4v2.SmartVariableType.Properties
Imports SmartFramework4v2.SmartEncryption


Public Class ics80070SyncSubCompPOSPurchaseHistorySource

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        AcClientSocketSyncID = SmartSyncControl.AcClientSocketSyncIDEnum.POSPurHistorySource.ToString

    End Sub

    Protected Overrides Sub StartProcess()
        Application.DoEvents()
        DownloadPOSPurchaseHistorySource()
    End Sub

    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        'Update last trans pos purchase history sales
        DoUpdateNow()
    End Sub

    Private Sub btnDownloadAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownloadAll.Click
        DoDownloadAllNow()
    End Sub

    Private Sub DownloadPOSPurchaseHistorySource()
        ' This is a local start time, not ProcessStartTime; the end time is taken as Now when the
        ' parameters are set, so the logged span covers the sync but not the log write.
        Dim LStartTime As DateTime = Now
        Dim LSyncAdapter As New SyncIMSAcPOSPurchaseHistorySource(ProcessIsDownloadAll)

        ' Progress goes to pbarMaster. Sync errors land in LProcessLog, which decides the status
        ' below and is added to ProcessLog at the end.
        Dim LProcessLog As New SmartAccErrMsgList
        LSyncAdapter.SynchronizeData(pbarMaster, LProcessLog)

        Try
            Dim LCmd As New SmartCommand("exec pfSetAcClientSocketSubCompSyncAsProcessLog @AcClientSocketID#s, @AcClientSocketSyncID#s, @SyncDate#d, @SyncStartTime#t, @SyncEndTime#t, @SyncStatus#s, @SyncTriggerMethod#s, @SyncLog#s ")

            With LCmd
                .SetParameter("AcClientSocketID", SmartClientEmbeddedDB.Instance.AcClientSocketID, True)
                .SetParameter("AcClientSocketSyncID", SmartSyncControl.AcClientSocketSyncIDEnum.POSPurHistorySource.ToString, True)
                ' Today is read after the sync finishes, so a run from 23:58 to 00:03 is dated the
                ' later day.
                .SetParameter("SyncDate", Today)
                .SetParameter("SyncStartTime", LStartTime)
                .SetParameter("SyncEndTime", Now)
                ' The status reflects only sync errors; an error from executing this command lands
                ' in LProcessLog afterwards and changes neither the stored status nor the stored
                ' log.
                If LProcessLog.Text = String.Empty Then
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Success.ToString, True)
                Else
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Failed.ToString, True)
                End If
                .SetParameter("SyncTriggerMethod", ProcessTriggerMethod.ToString, True)
                .SetParameter("SyncLog", LProcessLog.Text, True)

                .ExecuteNonQueryCommand(LProcessLog)
            End With
        Catch ex As Exception
            ' Failures while building or sending the log record are kept with the sync errors
            ' instead of being thrown.
            LProcessLog.Add(ex.ToString)
        End Try
        ' Errors from the whole run, including the log write, are appended to the shared
        ' ProcessLog as one text entry.
        If LProcessLog.Count > 0 Then ProcessLog.Add(LProcessLog.Text)
    End Sub
End Class
