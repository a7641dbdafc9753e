''' <summary>
''' Synchronises stock BOM data for a subcomponent and then records how the run went in a process
''' log. The constructor tags the form with the StockBOM sync ID, and the StartProcess override runs
''' the download. DownloadStockBOM builds SyncIMSStockBOM using the base ProcessIsDownloadAll flag
''' and gathers its errors in one list. It then writes a log row through a stored procedure and
''' copies any collected errors into ProcessLog. The two buttons hand off to the base DoUpdateNow
''' and DoDownloadAllNow.
''' </summary>
Public Class ics80050SyncSubCompStockBOM
    Public Sub New()
        InitializeComponent()
        Me.AcClientSocketSyncID = SmartSyncControl.AcClientSocketSyncIDEnum.StockBOM.ToString
    End Sub

    Protected Overrides Sub StartProcess()
        ' Lets pending window messages run before the download starts and holds up the form.
        Application.DoEvents()
        DownloadStockBOM()
    End Sub
    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        DoUpdateNow()
    End Sub

    Private Sub btnDownloadAll_Click(sender As Object, e As EventArgs) Handles btnDownloadAll.Click
        DoDownloadAllNow()
    End Sub

    Private Sub DownloadStockBOM()
        ' Taken before the sync so the logged start time spans the download.
        Dim dtNow As DateTime = Now

        Dim syncIMSData As New SyncIMSStockBOM(Me.ProcessIsDownloadAll)
        Dim errMsgList As New SmartAccErrMsgList
        ' Progress is shown on pbarMaster and failures are gathered in errMsgList; this call sits
        ' outside the Try, so an exception here leaves the method before any log row is written.
        syncIMSData.SynchronizeData(Me.pbarMaster, errMsgList)

        Try
            Dim cmd As New SmartCommand("exec pfSetAcClientSocketSubCompSyncAsProcessLog @AcClientSocketID#s, @AcClientSocketSyncID#s, @SyncDate#d, @SyncStartTime#t, @SyncEndTime#t, @SyncStatus#s, @SyncTriggerMethod#s, @SyncLog#s ")
            With cmd
                .SetParameter("AcClientSocketID", SmartClientEmbeddedDB.Instance().AcClientSocketID, True)
                .SetParameter("AcClientSocketSyncID", SmartSyncControl.AcClientSocketSyncIDEnum.StockBOM.ToString, True)
                ' Today is read after the sync, so a run from 23:58 to 00:03 is logged under the
                ' later date.
                .SetParameter("SyncDate", Today)
                .SetParameter("SyncStartTime", dtNow)
                .SetParameter("SyncEndTime", Now)
                ' Any text in errMsgList marks the run Failed; only an empty list counts as
                ' Success.
                If errMsgList.Text = String.Empty Then
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Success.ToString, True)
                Else
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Failed.ToString, True)
                End If
                .SetParameter("SyncTriggerMethod", Me.ProcessTriggerMethod.ToString, True)
                ' The log text is the same text that chose the status, so a Failed row carries its
                ' messages.
                .SetParameter("SyncLog", errMsgList.Text, True)

                ' Passing errMsgList lets a failed log write add its own message, although
                ' SyncStatus has already been set by then.
                .ExecuteNonQueryCommand(errMsgList)
            End With
        Catch ex As Exception
            errMsgList.Add(ex.ToString)
        End Try
        ' ProcessLog receives one combined text holding sync errors, log-write errors and any
        ' caught exception, and only when at least one exists.
        If errMsgList.Count > 0 Then Me.ProcessLog.Add(errMsgList.Text)
    End Sub
End Class
