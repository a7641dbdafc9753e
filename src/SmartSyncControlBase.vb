' Runs a scheduled or manually triggered sync job inside a user control and records each run. A
' timer tick checks whether a run is due and, if so, calls the start, before, main, after and end
' steps in that order, then sets the status icon, label and log text. Each run is written to the
' database through a stored procedure. LoadSetting reads the auto-run flag and interval from the
' shared settings table, and the checkbox and minute editor write changes back through the same
' settings procedure.
Imports SmartIMSSubCompClientLibrary.LanguageRoot.ics000.ics00002

Public Class SmartSyncControlBase
    ''' <summary>
    ''' One settings table shared by every instance; each instance picks its own row by
    ''' AcClientSocketSyncID in LoadSetting.
    ''' </summary>
    Public Shared dtSetting As DataTable

    ''' <summary>
    ''' Default instances start with auto-run off and a 60-minute interval until LoadSetting or the
    ''' editors change them.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.ProcessAutoRunEnabled = False
        Me.ProcessAutoRunInMinute = 60
    End Sub

    Public Sub New(ByVal AutoRunEnabled As Boolean, ByVal AutoRunInMinute As Integer)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.ProcessAutoRunEnabled = AutoRunEnabled
        Me.ProcessAutoRunInMinute = AutoRunInMinute
    End Sub

    Private Sub tmrMain_Tick(sender As Object, e As EventArgs) Handles tmrMain.Tick
        ' Because Or is used, a run is considered when auto-run is on or when the trigger is
        ' anything other than Auto, so a manual trigger runs even with auto-run off.
        If Me.ProcessAutoRunEnabled Or Not (Me.ProcessTriggerMethod = ProcessTriggerMethodEnum.Auto) Then
            If Now >= Me.ProcessNextRunTime Then
                Try
                    Me.btnProcessState.ImageIndex = 2
                    Me.ProcessLogDetail = String.Empty
                    Me.ProcessLog = New SmartAccLibrary.SmartAccErrMsgList()
                    ' The timer stays off for the whole run so no tick can start a second run;
                    ' Finally turns it back on.
                    Me.tmrMain.Enabled = False

                    Me.SetProcessStart()
                    Me.BeforeProcess()
                    Me.StartProcess()
                    Me.AfterProcess()
                    Me.SetProcessEnd()
                    ' The next run is counted from the end of this run, e.g. a run ending at 10:05
                    ' with a 60-minute interval is next due at 11:05. This line is skipped when a
                    ' step throws, so the old due time stays in the past and the next tick runs
                    ' again.
                    Me.ProcessNextRunTime = Now.AddMinutes(Me.ProcessAutoRunInMinute)
                    ' Steps report problems by adding to ProcessLog instead of throwing, so any
                    ' entry marks the run as failed.
                    If Me.ProcessLog.Count > 0 Then
                        Me.ProcessStatus = ProcessStatusEnum.Failed
                        Me.btnProcessState.ImageIndex = 1
                        Me.lblNextProcessTime.Text = "Process failed."
                        Me.ProcessLogDetail = "Failed. " & vbCrLf & Me.ProcessLog.Text


                        ' Only these connection-related messages make the control call
                        ' ResetAllConnection on ics00000; other failures leave connections as they
                        ' are.
                        If Me.ProcessLog.Text.Contains("Session could not be found") Or
                            Me.ProcessLog.Text.Contains("No connection could be made because the target machine actively refused it") Or
                            Me.ProcessLog.Text.Contains("The connection's current state is closed") Or
                            Me.ProcessLog.Text.Contains("Connection was closed") Then
                            ics00000.ResetAllConnection()
                        End If
                    Else
                        Me.ProcessStatus = ProcessStatusEnum.Success
                        Me.btnProcessState.ImageIndex = 0
                        ics00000.lblConnectStatus.Visible = False
                        Me.ProcessLogDetail = String.Format("Success. Time Elapsed : {0}", Me.ProcessEndTime.Subtract(Me.ProcessStartTime).TotalSeconds.ToString("0.0000 secs"))
                    End If
                Catch ex As Exception
                    ' An exception from any step is recorded as a failure and makes
                    ' lblConnectStatus visible, while a clean run hides it.
                    Me.ProcessLog.Add(ex.ToString)
                    Me.lblNextProcessTime.Text = "Process failed."
                    Me.ProcessLogDetail = "Failed. " & vbCrLf & ex.ToString
                    Me.ProcessStatus = ProcessStatusEnum.Failed
                    Me.btnProcessState.ImageIndex = 1
                    ics00000.lblConnectStatus.Visible = True

                Finally
                    ' Runs whether the run succeeded, failed or threw, so the download-all flag
                    ' never carries over to the next run.
                    Me.ProcessIsDownloadAll = False

                    Me.tmrMain.Enabled = True

                    Dim slogmsg As New SmartAccLibrary.SmartAccErrMsgList()
                    Try
                        ' Every attempted run is logged with its times, status, trigger method and
                        ' message text, and a failed log write never stops the control.
                        Dim scom As New SmartAccLibrary.SmartCommand("exec pfSetAcClientSocketSubCompSyncAsProcessLog @AcClientSocketID#s, @AcClientSocketSyncID#s, @SyncDate#d, @SyncStartTime#t, @SyncEndTime#t, @SyncStatus#s, @SyncTriggerMethod#s, @SyncLog#s ")
                        With scom
                            .SetParameter("AcClientSocketID", SmartClientEmbeddedDB.Instance().AcClientSocketID, True)
                            .SetParameter("AcClientSocketSyncID", Me.AcClientSocketSyncID, True)
                            .SetParameter("SyncDate", Today)
                            .SetParameter("SyncStartTime", Me.ProcessStartTime)
                            .SetParameter("SyncEndTime", Me.ProcessEndTime)
                            .SetParameter("SyncStatus", Me.ProcessStatus.ToString(), True)
                            .SetParameter("SyncTriggerMethod", Me.ProcessTriggerMethod.ToString(), True)
                            .SetParameter("SyncLog", Me.ProcessLog.Text, True)
                            .ExecuteNonQueryCommand(slogmsg)
                        End With
                    Catch ex As Exception
                        slogmsg.Add(ex.ToString)
                    End Try
                    ' A failed log write is added to ProcessLog after the run's own messages.
                    If slogmsg.Count > 0 Then Me.ProcessLog.Add(slogmsg.Text)

                    ' The trigger goes back to Auto after each run, so a manual trigger causes
                    ' only one extra run.
                    Me.ProcessTriggerMethod = ProcessTriggerMethodEnum.Auto
                End Try
            Else
                Me.lblNextProcessTime.Text = "Next run: " & Me.ProcessNextRunTime.ToString()
            End If
        Else
            ' While auto-run is off and no manual trigger is set, the due time keeps moving to
            ' now, so the first tick after enabling or triggering runs at once.
            Me.ProcessNextRunTime = Now
            Me.lblNextProcessTime.Text = "Next run: " & Me.ProcessNextRunTime.ToString()
        End If
    End Sub

    ''' <summary>
    ''' Defaults are set first, so when the table is missing, empty or has no matching row, the
    ''' control keeps auto-run off with a 60-minute interval.
    ''' </summary>
    Public Sub LoadSetting()
        'Load Setting
        Dim sLogMsg As New SmartAccLibrary.SmartAccErrMsgList()
        Try
            Me.ProcessAutoRunEnabled = False
            Me.ProcessAutoRunInMinute = 60
            Me.ProcessTriggerMethod = ProcessTriggerMethodEnum.Auto
            If SmartSyncControlBase.dtSetting IsNot Nothing Then
                If SmartSyncControlBase.dtSetting.Rows.Count > 0 Then
                    Dim sCom As New SmartAccLibrary.SmartCommand("AcClientSocketSubCompSyncID=@AcClientSocketSubCompSyncID#s")
                    sCom.SetParameter("AcClientSocketSubCompSyncID", Me.AcClientSocketSyncID, True)

                    ' The filter text is produced by SmartCommand from the parameterised
                    ' expression and passed to DataTable.Select; only the first matching row is
                    ' used.
                    Dim drArr() As DataRow = SmartSyncControlBase.dtSetting.Select(sCom.GenerateScript(sCom.SQL))
                    If drArr.Length > 0 Then
                        ' Only the exact value "Y" enables auto-run; any other value, including
                        ' null, disables it.
                        Me.ProcessAutoRunEnabled = drArr(0)("SyncAutoRunEnabled").ToString.Equals("Y")
                        Me.ProcessAutoRunInMinute = Convert.ToInt32(drArr(0)("SyncAutoRunInMinute"))
                        Me.chkSyncAutoRunEnabled.Checked = Me.ProcessAutoRunEnabled
                        Me.txtSyncAutoRunInMinute.EditValue = Me.ProcessAutoRunInMinute
                    End If
                End If
            End If
        Catch ex As Exception
            sLogMsg.Add(ex.ToString)
            Me.ProcessLog = sLogMsg
        Finally
            ' In every case the first run is scheduled one minute after loading.
            Me.ProcessNextRunTime = Now.AddMinutes(1)
        End Try
    End Sub

    Private Sub UpdateSynchronizeSettings()
        Dim sLogMsg As New SmartAccLibrary.SmartAccErrMsgList()
        Try
            'Save Setting
            Dim scom As New SmartAccLibrary.SmartCommand("Exec pfSetAcClientSocketSubCompSyncAsSetting @AcClientSocketID#s, @AcClientSocketSyncID#s, @SyncAutoRunInMinute#n, @SyncAutoRunEnabled#s")
            With scom
                .SetParameter("AcClientSocketID", SmartClientEmbeddedDB.Instance().AcClientSocketID, True)
                .SetParameter("AcClientSocketSyncID", Me.AcClientSocketSyncID, True)
                .SetParameter("SyncAutoRunInMinute", Me.txtSyncAutoRunInMinute.EditValue)
                If Me.chkSyncAutoRunEnabled.Checked Then
                    .SetParameter("SyncAutoRunEnabled", "Y", True)
                Else
                    .SetParameter("SyncAutoRunEnabled", "N", True)
                End If
                .ExecuteNonQueryCommand(sLogMsg)
            End With
        Catch ex As Exception
            sLogMsg.Add(ex.ToString)
            Me.ProcessLog = sLogMsg
        End Try

        Me.ProcessAutoRunEnabled = Me.chkSyncAutoRunEnabled.Checked
        Me.ProcessAutoRunInMinute = CInt(Me.txtSyncAutoRunInMinute.EditValue)
    End Sub

    ''' <summary>
    ''' The same save as UpdateSynchronizeSettings, except that the flag written and applied is the
    ''' opposite of what Checked reads when the click handler runs.
    ''' </summary>
    Private Sub UpdateSynchronizeSettingsTriggerByCheckBox()
        Dim sLogMsg As New SmartAccLibrary.SmartAccErrMsgList()
        Try
            'Save Setting
            Dim scom As New SmartAccLibrary.SmartCommand("Exec pfSetAcClientSocketSubCompSyncAsSetting @AcClientSocketID#s, @AcClientSocketSyncID#s, @SyncAutoRunInMinute#n, @SyncAutoRunEnabled#s")
            With scom
                .SetParameter("AcClientSocketID", SmartClientEmbeddedDB.Instance().AcClientSocketID, True)
                .SetParameter("AcClientSocketSyncID", Me.AcClientSocketSyncID, True)
                .SetParameter("SyncAutoRunInMinute", Me.txtSyncAutoRunInMinute.EditValue)
                If Not Me.chkSyncAutoRunEnabled.Checked Then
                    .SetParameter("SyncAutoRunEnabled", "Y", True)
                Else
                    .SetParameter("SyncAutoRunEnabled", "N", True)
                End If
                .ExecuteNonQueryCommand(sLogMsg)
            End With
        Catch ex As Exception
            sLogMsg.Add(ex.ToString)
            Me.ProcessLog = sLogMsg
        End Try

        Me.ProcessAutoRunEnabled = Not Me.chkSyncAutoRunEnabled.Checked
        Me.ProcessAutoRunInMinute = CInt(Me.txtSyncAutoRunInMinute.EditValue)
    End Sub

    Private Sub btnProcessState_Click(sender As Object, e As EventArgs) Handles btnProcessState.Click
        Dim lLog As New ics20020ProcessLog
        Try
            ' A failed run shows the raw log, which may also hold a failed log-write message;
            ' otherwise the success summary with the elapsed time is shown.
            If Me.ProcessStatus = ProcessStatusEnum.Failed Then
                lLog.mmLog.Text = Me.ProcessLog.Text
            Else
                lLog.mmLog.Text = Me.ProcessLogDetail
            End If
            lLog.ShowDialog()
        Finally
            If lLog IsNot Nothing Then
                lLog.Dispose()
            End If
        End Try
    End Sub

    Private Sub txtSyncAutoRunInMinute_ValueChanged(sender As Object, e As EventArgs) Handles txtSyncAutoRunInMinute.ValueChanged
        ' Only values greater than zero are saved and applied, so zero or a negative interval
        ' leaves the current schedule unchanged.
        If Me.txtSyncAutoRunInMinute.EditValue > 0 Then
            Me.UpdateSynchronizeSettings()
        End If
    End Sub

    Private Sub chkSyncAutoRunEnabled_Click(sender As Object, e As EventArgs) Handles chkSyncAutoRunEnabled.Click
        Me.UpdateSynchronizeSettingsTriggerByCheckBox()
    End Sub
End Class
