Public Class ics80060SyncSubCompStockMatrix
    Public Sub New()
        InitializeComponent()
        Me.AcClientSocketSyncID = SmartSyncControl.AcClientSocketSyncIDEnum.StockMatrix.ToString
    End Sub

    Protected Overrides Sub StartProcess()
        Application.DoEvents()
        DownloadStockMatrix()
    End Sub
    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        DoUpdateNow()
    End Sub

    Private Sub btnDownloadAll_Click(sender As Object, e As EventArgs) Handles btnDownloadAll.Click
        DoDownloadAllNow()
    End Sub

    Private Sub DownloadStockMatrix()
        ' Taken before the sync so the logged start time spans the download.
        Dim dtNow As DateTime = Now

        Dim syncIMSData As New SyncIMSStockMatrix(Me.ProcessIsDownloadAll)
        syncIMSData.SynchronizeData(Me.pbarMaster, Me.ProcessLog)

        Dim errMsgList As New SmartAccErrMsgList
        Try
            Dim cmd As New SmartCommand("exec pfSetAcClientSocketSubCompSyncAsProcessLog @AcClientSocketID#s, @AcClientSocketSyncID#s, @SyncDate#d, @SyncStartTime#t, @SyncEndTime#t, @SyncStatus#s, @SyncTriggerMethod#s, @SyncLog#s ")
            With cmd
                .SetParameter("AcClientSocketID", SmartClientEmbeddedDB.Instance().AcClientSocketID, True)
                .SetParameter("AcClientSocketSyncID", SmartSyncControl.AcClientSocketSyncIDEnum.StockMatrix.ToString, True)
                ' Today is read after the sync, so a run from 23:58 to 00:03 is logged under the
                ' later date.
                .SetParameter("SyncDate", Today)
                .SetParameter("SyncStartTime", dtNow)
                .SetParameter("SyncEndTime", Now)
                ' Any text in ProcessLog marks the run Failed; only an empty log counts as
                ' Success.
                If Me.ProcessLog.Text = String.Empty Then
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Success.ToString, True)
                Else
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Failed.ToString, True)
                End If
                .SetParameter("SyncTriggerMethod", Me.ProcessTriggerMethod.ToString, True)
                .SetParameter("SyncLog", Me.ProcessLog.Text, True)

                .ExecuteNonQueryCommand(errMsgList)
            End With
        Catch ex As Exception
            errMsgList.Add(ex.ToString)
            ' This replaces the run log, which then holds the logging error instead of the sync
            ' messages.
            Me.ProcessLog = errMsgList
        End Try
    End Sub
End Class
