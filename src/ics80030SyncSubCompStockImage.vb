' Synchronizes stock images for this sync control and records the outcome. StartProcess runs
' SyncIMSStockImage, then logs the run through a stored procedure with its start and end times, a
' Success or Failed status and any error text. Sync errors, log-command errors and exceptions all
' collect in one error list, which is copied to ProcessLog when it is not empty. The buttons call
' base-class update and download-all actions.
Imports SmartAccLibrary
Imports SmartSyncControl

Public Class ics80030SyncSubCompStockImage
    Inherits SmartSyncControlBase

    Sub New()
        InitializeComponent()

        AcClientSocketSyncID = AcClientSocketSyncIDEnum.StockImage.ToString
    End Sub

    Protected Overrides Sub StartProcess()
        Application.DoEvents()
        DownloadStockImage()
    End Sub

    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        DoUpdateNow()
    End Sub

    Private Sub btnDownloadAll_Click(sender As Object, e As EventArgs) Handles btnDownloadAll.Click
        DoDownloadAllNow()
    End Sub

    Private Sub DownloadStockImage()
        Dim tmStart As Date, cmd As SmartCommand
        tmStart = Now

        'Table 1 - Stock Image
        Dim lErrMsgList As New SmartAccErrMsgList
        ' The sync reports progress on pbarMaster and appends failures to lErrMsgList instead of
        ' throwing.
        Call New SyncIMSStockImage(ProcessIsDownloadAll).SynchronizeData(pbarMaster, lErrMsgList)

        Try
            cmd = New SmartCommand("exec pfSetAcClientSocketSubCompSyncAsProcessLog @AcClientSocketID#s, @AcClientSocketSyncID#s, @SyncDate#d, @SyncStartTime#t, @SyncEndTime#t, @SyncStatus#s, @SyncTriggerMethod#s, @SyncLog#s ")
            With cmd
                .SetParameter("AcClientSocketID", SmartClientEmbeddedDB.Instance.AcClientSocketID, True)
                .SetParameter("AcClientSocketSyncID", AcClientSocketSyncIDEnum.StockImage.ToString, True)
                .SetParameter("SyncDate", Today)
                .SetParameter("SyncStartTime", tmStart)
                .SetParameter("SyncEndTime", Now)
                ' Status reflects only the sync's errors. Errors from the log command come later
                ' and reach ProcessLog without changing the status.
                If lErrMsgList.Text = String.Empty Then
                    .SetParameter("SyncStatus", ProcessStatusEnum.Success.ToString, True)
                Else
                    .SetParameter("SyncStatus", ProcessStatusEnum.Failed.ToString, True)
                End If
                .SetParameter("SyncTriggerMethod", ProcessTriggerMethod.ToString, True)
                .SetParameter("SyncLog", lErrMsgList.Text, True)
                .ExecuteNonQueryCommand(lErrMsgList)
            End With
        Catch oEx As Exception
            ' A failure while building or running the log command is recorded rather than
            ' propagated.
            lErrMsgList.Add(oEx.ToString)
        End Try
        If lErrMsgList.Count > 0 Then ProcessLog.Add(lErrMsgList.Text)
    End Sub
End Class
