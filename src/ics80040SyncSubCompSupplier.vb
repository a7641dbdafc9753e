''' <summary>
''' A Windows Forms sync control that runs five download steps in a fixed order: terms, supplier
''' groups, supplier UD groups, currencies, then suppliers. Each step builds its sync object with
''' the current download-all flag, runs SynchronizeData against the shared master progress bar with
''' its own fresh error list, and then calls a stored procedure to record the step's ID, start and
''' end times, status, trigger method and error text. Errors from the sync or from that logging call
''' go into the step's list. Any non-empty list is copied into the inherited ProcessLog, so one
''' step's failure is recorded without stopping the steps after it.
''' </summary>
Public Class ics80040SyncSubCompSupplier
    Inherits SmartSyncControlBase

    ''' <summary>
    ''' The control's own sync ID is the Supplier name, which is the same ID that DownloadAcSupplier
    ''' writes into its log row.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.AcClientSocketSyncID = SmartSyncControl.AcClientSocketSyncIDEnum.Supplier.ToString
    End Sub

    ''' <summary>
    ''' The steps run one after another on the calling thread. Each Try block covers only the
    ''' logging command, so an exception raised inside a SynchronizeData call is not caught in this
    ''' class and would propagate out before the remaining steps run.
    ''' </summary>
    Protected Overrides Sub StartProcess()
        ' Pending window messages are processed before the first step starts.
        System.Windows.Forms.Application.DoEvents()

        DownloadAcTerm()
        DownloadAcSupGroup()
        DownloadAcSupUDGroup()
        DownloadAcCurrency()
        DownloadAcSupplier()
    End Sub

    ''' <summary>
    ''' The Update button hands off to the base class's DoUpdateNow.
    ''' </summary>
    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        Me.DoUpdateNow()
    End Sub

    ''' <summary>
    ''' The Download All button hands off to the base class's DoDownloadAllNow, and each step reads
    ''' ProcessIsDownloadAll when its sync object is built.
    ''' </summary>
    Private Sub btnDownloadAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownloadAll.Click
        Me.DoDownloadAllNow()
    End Sub

    ''' <summary>
    ''' The other four Download methods follow the same sequence as this one and differ only in the
    ''' sync class they create and the sync ID they log under.
    ''' </summary>
    Private Sub DownloadAcTerm()
        Dim lcProcessStartTime As DateTime
        ' The start time is captured before the sync object is created, so the logged span covers
        ' construction, the sync itself and the setup of the log command.
        lcProcessStartTime = Now

        ' The flag is fixed for this step at construction time, so a change to
        ' ProcessIsDownloadAll after this line does not affect this step.
        Dim syncAcTerm As New SyncIMSAcTerm(Me.ProcessIsDownloadAll)
        ' The step's own list is passed in and read back below. Its text after this call decides
        ' the status written to the log, and it is added to ProcessLog at the end.
        Dim err As New SmartAccErrMsgList
        syncAcTerm.SynchronizeData(Me.pbarMaster, err)

        Try
            Dim cmd As New SmartCommand("exec pfSetAcClientSocketSubCompSyncAsProcessLog @AcClientSocketID#s, @AcClientSocketSyncID#s, @SyncDate#d, @SyncStartTime#t, @SyncEndTime#t, @SyncStatus#s, @SyncTriggerMethod#s, @SyncLog#s ")
            With cmd
                .SetParameter("AcClientSocketID", SmartClientEmbeddedDB.Instance().AcClientSocketID, True)
                .SetParameter("AcClientSocketSyncID", SmartSyncControl.AcClientSocketSyncIDEnum.AcTerm.ToString, True)
                ' SyncDate is taken when the log is written, not when the step started. For
                ' example, a step that starts at 23:59:50 and ends at 00:00:05 logs the later
                ' day's date with a start time from the day before.
                .SetParameter("SyncDate", Today)
                .SetParameter("SyncStartTime", lcProcessStartTime)
                .SetParameter("SyncEndTime", Now)
                ' Success only when err holds no text at this point. Any text at all is
                ' logged as Failed.
                If err.Text = String.Empty Then
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Success.ToString, True)
                Else
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Failed.ToString, True)
                End If
                .SetParameter("SyncTriggerMethod", Me.ProcessTriggerMethod.ToString, True)
                ' The log text is read before the command runs. Any errors that
                ' ExecuteNonQueryCommand adds to err are therefore missing from the stored row and
                ' appear only in ProcessLog.
                .SetParameter("SyncLog", err.Text, True)
                ' Failures while executing are reported into err rather than thrown, while
                ' exceptions from building the command fall to the Catch below.
                .ExecuteNonQueryCommand(err)
            End With
        Catch ex As Exception
            ' The full exception text, including the stack trace, is appended to the same list, so
            ' it still reaches ProcessLog even though no log row was written.
            err.Add(ex.ToString)
        End Try
        ' The gate here is the entry count, unlike the status choice above, which tests the text.
        ' The accumulated text from the sync and from logging is added once per step.
        If err.Count > 0 Then Me.ProcessLog.Add(err.Text)
    End Sub

    ''' <summary>
    ''' Supplier groups are downloaded and logged under the AcSupGroup ID, using the same capture,
    ''' sync, log and collect sequence as the terms step.
    ''' </summary>
    Private Sub DownloadAcSupGroup()
        Dim lcProcessStartTime As DateTime
        lcProcessStartTime = Now

        Dim syncAcSupGroup As New SyncIMSAcSupGroup(Me.ProcessIsDownloadAll)
        Dim err As New SmartAccErrMsgList
        syncAcSupGroup.SynchronizeData(Me.pbarMaster, err)

        Try
            Dim cmd As New SmartCommand("exec pfSetAcClientSocketSubCompSyncAsProcessLog @AcClientSocketID#s, @AcClientSocketSyncID#s, @SyncDate#d, @SyncStartTime#t, @SyncEndTime#t, @SyncStatus#s, @SyncTriggerMethod#s, @SyncLog#s ")
            With cmd
                .SetParameter("AcClientSocketID", SmartClientEmbeddedDB.Instance().AcClientSocketID, True)
                .SetParameter("AcClientSocketSyncID", SmartSyncControl.AcClientSocketSyncIDEnum.AcSupGroup.ToString, True)
                .SetParameter("SyncDate", Today)
                .SetParameter("SyncStartTime", lcProcessStartTime)
                .SetParameter("SyncEndTime", Now)
                If err.Text = String.Empty Then
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Success.ToString, True)
                Else
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Failed.ToString, True)
                End If
                .SetParameter("SyncTriggerMethod", Me.ProcessTriggerMethod.ToString, True)
                .SetParameter("SyncLog", err.Text, True)
                .ExecuteNonQueryCommand(err)
            End With
        Catch ex As Exception
            err.Add(ex.ToString)
        End Try
        If err.Count > 0 Then Me.ProcessLog.Add(err.Text)
    End Sub

    ''' <summary>
    ''' Supplier UD groups are downloaded and logged under the AcSupUDGroup ID.
    ''' </summary>
    Private Sub DownloadAcSupUDGroup()
        Dim lcProcessStartTime As DateTime
        lcProcessStartTime = Now

        Dim syncAcSupUDGroup As New SyncIMSAcSupUDGroup(Me.ProcessIsDownloadAll)
        Dim err As New SmartAccErrMsgList
        syncAcSupUDGroup.SynchronizeData(Me.pbarMaster, err)

        Try
            Dim cmd As New SmartCommand("exec pfSetAcClientSocketSubCompSyncAsProcessLog @AcClientSocketID#s, @AcClientSocketSyncID#s, @SyncDate#d, @SyncStartTime#t, @SyncEndTime#t, @SyncStatus#s, @SyncTriggerMethod#s, @SyncLog#s ")
            With cmd
                .SetParameter("AcClientSocketID", SmartClientEmbeddedDB.Instance().AcClientSocketID, True)
                .SetParameter("AcClientSocketSyncID", SmartSyncControl.AcClientSocketSyncIDEnum.AcSupUDGroup.ToString, True)
                .SetParameter("SyncDate", Today)
                .SetParameter("SyncStartTime", lcProcessStartTime)
                .SetParameter("SyncEndTime", Now)
                If err.Text = String.Empty Then
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Success.ToString, True)
                Else
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Failed.ToString, True)
                End If
                .SetParameter("SyncTriggerMethod", Me.ProcessTriggerMethod.ToString, True)
                .SetParameter("SyncLog", err.Text, True)
                .ExecuteNonQueryCommand(err)
            End With
        Catch ex As Exception
            err.Add(ex.ToString)
        End Try
        If err.Count > 0 Then Me.ProcessLog.Add(err.Text)
    End Sub

    ''' <summary>
    ''' Currencies are downloaded and logged under the AcCurrency ID.
    ''' </summary>
    Private Sub DownloadAcCurrency()
        Dim lcProcessStartTime As DateTime
        lcProcessStartTime = Now

        Dim syncAcCurrency As New SyncIMSAcCurrency(Me.ProcessIsDownloadAll)
        Dim err As New SmartAccErrMsgList
        syncAcCurrency.SynchronizeData(Me.pbarMaster, err)

        Try
            Dim cmd As New SmartCommand("exec pfSetAcClientSocketSubCompSyncAsProcessLog @AcClientSocketID#s, @AcClientSocketSyncID#s, @SyncDate#d, @SyncStartTime#t, @SyncEndTime#t, @SyncStatus#s, @SyncTriggerMethod#s, @SyncLog#s ")
            With cmd
                .SetParameter("AcClientSocketID", SmartClientEmbeddedDB.Instance().AcClientSocketID, True)
                .SetParameter("AcClientSocketSyncID", SmartSyncControl.AcClientSocketSyncIDEnum.AcCurrency.ToString, True)
                .SetParameter("SyncDate", Today)
                .SetParameter("SyncStartTime", lcProcessStartTime)
                .SetParameter("SyncEndTime", Now)
                If err.Text = String.Empty Then
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Success.ToString, True)
                Else
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Failed.ToString, True)
                End If
                .SetParameter("SyncTriggerMethod", Me.ProcessTriggerMethod.ToString, True)
                .SetParameter("SyncLog", err.Text, True)
                .ExecuteNonQueryCommand(err)
            End With
        Catch ex As Exception
            err.Add(ex.ToString)
        End Try
        If err.Count > 0 Then Me.ProcessLog.Add(err.Text)
    End Sub

    ''' <summary>
    ''' Suppliers are downloaded last in StartProcess, after the terms, groups and currencies have
    ''' had their turn.
    ''' </summary>
    Private Sub DownloadAcSupplier()
        Dim lcProcessStartTime As DateTime
        lcProcessStartTime = Now

        Dim syncAcSupplier As New SyncIMSAcSupplier(Me.ProcessIsDownloadAll)
        Dim err As New SmartAccErrMsgList
        syncAcSupplier.SynchronizeData(Me.pbarMaster, err)

        Try
            Dim cmd As New SmartCommand("exec pfSetAcClientSocketSubCompSyncAsProcessLog @AcClientSocketID#s, @AcClientSocketSyncID#s, @SyncDate#d, @SyncStartTime#t, @SyncEndTime#t, @SyncStatus#s, @SyncTriggerMethod#s, @SyncLog#s ")
            With cmd
                .SetParameter("AcClientSocketID", SmartClientEmbeddedDB.Instance().AcClientSocketID, True)
                ' Unlike the other steps, the ID logged here is the control's own sync ID set in
                ' the constructor.
                .SetParameter("AcClientSocketSyncID", SmartSyncControl.AcClientSocketSyncIDEnum.Supplier.ToString, True)
                .SetParameter("SyncDate", Today)
                .SetParameter("SyncStartTime", lcProcessStartTime)
                .SetParameter("SyncEndTime", Now)
                If err.Text = String.Empty Then
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Success.ToString, True)
                Else
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Failed.ToString, True)
                End If
                .SetParameter("SyncTriggerMethod", Me.ProcessTriggerMethod.ToString, True)
                .SetParameter("SyncLog", err.Text, True)
                .ExecuteNonQueryCommand(err)
            End With
        Catch ex As Exception
            err.Add(ex.ToString)
        End Try
        If err.Count > 0 Then Me.ProcessLog.Add(err.Text)
    End Sub
End Class
