''' <summary>
''' Runs eleven download steps in a fixed order: the lookup lists such as terms, areas, customer
''' groups, salesmen, currencies and member details, then customers. Each step builds its own sync
''' object from the inherited ProcessIsDownloadAll flag and lets it report progress on the shared
''' pbarMaster bar. Each step also gets a fresh error list, then writes one row through
''' pfSetAcClientSocketSubCompSyncAsProcessLog with its own sync ID, start and end times, status and
''' error text. Steps that collected errors also append that text to the inherited ProcessLog, which
''' all steps share. The two buttons only call into the base class.
''' </summary>
Public Class ics80020SyncSubCompCustomer
    Inherits SmartSyncControlBase

    ''' <summary>
    ''' Registers this panel under the Customer sync ID. The customer step also logs its row under
    ''' that same ID.
    ''' </summary>
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.AcClientSocketSyncID = SmartSyncControl.AcClientSocketSyncIDEnum.Customer.ToString
    End Sub

    ''' <summary>
    ''' The steps run one after another on the calling thread, and each writes its own log row under
    ''' its own sync ID. Customers come last, after all the lookup lists.
    ''' </summary>
    Protected Overrides Sub StartProcess()

        ' Lets the panel repaint and handle pending messages before the synchronous steps hold the
        ' thread.
        Application.DoEvents()

        ' Runs first. If its SynchronizeData throws, the exception leaves StartProcess here and
        ' the ten steps below neither run nor log a row.
        DownloadAcTerm()

        ' A Failed row logged by the step above does not stop this one. Only an exception escaping
        ' a download ends the sequence early.
        DownloadAcArea()

        ' Each step starts with an empty error list of its own, so messages from the terms or
        ' areas steps never turn this step's row to Failed.
        DownloadAcCusGroup()

        ' Logged under AcCusUDGroup, a sync ID apart from AcCusGroup, so these two group steps get
        ' separate rows even though they run back to back.
        DownloadAcCusUDGroup()

        ' Salesman groups are downloaded before salesmen. Both report on the same pbarMaster bar
        ' that every step in turn is handed.
        DownloadAcSalesmanGroup()

        ' Like every step, this one reads ProcessIsDownloadAll when it builds its sync object, so
        ' the salesman download gets the flag's value at that moment.
        DownloadAcSalesman()

        ' Moving a call in this list changes which rows are written first and which steps an
        ' exception thrown earlier would cut off.
        DownloadAcCurrency()

        ' The three member lists run back to back, each logged under its own AcMember sync ID.
        DownloadAcMemberEthnic()

        ' If the ethnic step above collected errors, ProcessLog already holds its entry before
        ' this step adds any of its own.
        DownloadAcMemberIncome()

        ' Last of the lookup lists. When it returns, ProcessLog holds at most one entry per step
        ' so far, so at most ten.
        DownloadAcMemberOccupation()

        ' Reached only if none of the ten earlier downloads threw. Errors those steps merely
        ' recorded in their own lists do not hold it back.
        DownloadAcCustomer()

    End Sub

    ''' <summary>
    ''' Calls the base class's DoUpdateNow. Nothing in this panel sets ProcessIsDownloadAll or
    ''' ProcessTriggerMethod, although every Download method reads both.
    ''' </summary>
    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        DoUpdateNow()
    End Sub

    ''' <summary>
    ''' Calls the base class's DoDownloadAllNow. The handler itself passes nothing to the Download
    ''' methods below.
    ''' </summary>
    Private Sub btnDownloadAll_Click(sender As Object, e As EventArgs) Handles btnDownloadAll.Click
        DoDownloadAllNow()
    End Sub

    ''' <summary>
    ''' Downloads terms, then writes one log row for the step. The other Download methods repeat
    ''' this pattern with a different sync class and sync ID.
    ''' </summary>
    Private Sub DownloadAcTerm()
        ' Taken before the download so that SyncStartTime to SyncEndTime covers the whole sync.
        ' For example, a start of 10:00:00 and an end of 10:00:14 log 14 seconds for this step.
        Dim DLDate As DateTime = Now
        ' The sync object gets ProcessIsDownloadAll at construction. Between steps only the sync
        ' class and the logged sync ID change, and the flag is read from the same inherited
        ' property each time.
        Dim SyncObj As New SyncIMSAcTerm(Me.ProcessIsDownloadAll)
        ' SynchronizeData runs outside the Try below, so an exception it throws skips this step's
        ' log row and leaves StartProcess, and the later steps do not run. Messages it writes into
        ' DlErrMsg instead decide this step's status.
        Dim DlErrMsg As New SmartAccErrMsgList
        ' All eleven downloads are handed pbarMaster one after another, so they share a single
        ' progress bar. DlErrMsg is passed in so that this download's errors land in this step's
        ' list.
        SyncObj.SynchronizeData(Me.pbarMaster, DlErrMsg)

        ' The Try wraps only the log write. A failure while building or running the command is
        ' caught and kept in DlErrMsg instead of ending StartProcess.
        Try
            ' Each @Name placeholder in this text pairs with a SetParameter call below that uses
            ' the bare name, so renaming one side means renaming the other.
            Dim cmd As SmartCommand = New SmartCommand("exec pfSetAcClientSocketSubCompSyncAsProcessLog @AcClientSocketID#s, @AcClientSocketSyncID#s, @SyncDate#d, @SyncStartTime#t, @SyncEndTime#t, @SyncStatus#s, @SyncTriggerMethod#s, @SyncLog#s ")
            With cmd
                ' Read from SmartClientEmbeddedDB.Instance in every step, so the rows of one run
                ' differ by sync ID and times rather than by this value.
                .SetParameter("AcClientSocketID", SmartClientEmbeddedDB.Instance.AcClientSocketID, True)
                ' Each step logs under its own enum value so its rows can be told apart from the
                ' other steps in the same run.
                .SetParameter("AcClientSocketSyncID", SmartSyncControl.AcClientSocketSyncIDEnum.AcTerm.ToString, True)
                ' Today is read after the download finishes. A step that runs across midnight logs
                ' the later date next to a start time from the day before.
                .SetParameter("SyncDate", Today)
                .SetParameter("SyncStartTime", DLDate)
                ' Now is read here, before ExecuteNonQueryCommand, so the time spent writing the
                ' row itself is not counted in the step's duration.
                .SetParameter("SyncEndTime", Now)
                ' Status rests only on whether this step's download put any text in DlErrMsg.
                If DlErrMsg.Text = String.Empty Then
                    ' For example, a download that reported no messages leaves Text empty, and the
                    ' row logs Success with an empty SyncLog.
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Success.ToString, True)
                Else
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Failed.ToString, True)
                End If
                ' Records whether the run was started from the panel's buttons or by the timer, as
                ' the base class set it.
                .SetParameter("SyncTriggerMethod", Me.ProcessTriggerMethod.ToString, True)
                ' The same text that chose the status above is stored as the row's log, so a
                ' Failed row carries the messages behind it.
                .SetParameter("SyncLog", DlErrMsg.Text, True)
                ' Errors the command reports into DlErrMsg reach ProcessLog with the download's.
                .ExecuteNonQueryCommand(DlErrMsg)
            End With
        Catch ex As Exception
            ' ex.ToString keeps the exception type, message and stack trace. Because it is added
            ' after the row's parameters were set, it never appears in the row and reaches only
            ' ProcessLog.
            DlErrMsg.Add(ex.ToString)
        End Try
        ' Adds one ProcessLog entry holding the whole text, not one entry per message. A step with
        ' no errors adds nothing. For example, three download errors plus a failed log write still
        ' produce a single entry.
        If DlErrMsg.Count > 0 Then Me.ProcessLog.Add(DlErrMsg.Text)

    End Sub
    ''' <summary>
    ''' Same download-then-log pattern as DownloadAcTerm, for areas.
    ''' </summary>
    Private Sub DownloadAcArea()
        ' Start time for the areas row. It is read only after the terms step has both downloaded
        ' and written its own row.
        Dim DLDate As DateTime = Now
        Dim SyncObj As New SyncIMSAcArea(Me.ProcessIsDownloadAll)
        Dim DlErrMsg As New SmartAccErrMsgList
        ' Area errors go into this method's own list. The list the terms step filled is not
        ' visible here.
        SyncObj.SynchronizeData(Me.pbarMaster, DlErrMsg)

        Try
            Dim cmd As SmartCommand = New SmartCommand("exec pfSetAcClientSocketSubCompSyncAsProcessLog @AcClientSocketID#s, @AcClientSocketSyncID#s, @SyncDate#d, @SyncStartTime#t, @SyncEndTime#t, @SyncStatus#s, @SyncTriggerMethod#s, @SyncLog#s ")
            With cmd
                .SetParameter("AcClientSocketID", SmartClientEmbeddedDB.Instance.AcClientSocketID, True)
                ' Only this sync ID and the sync class above set the areas step apart from the
                ' terms step.
                .SetParameter("AcClientSocketSyncID", SmartSyncControl.AcClientSocketSyncIDEnum.AcArea.ToString, True)
                .SetParameter("SyncDate", Today)
                .SetParameter("SyncStartTime", DLDate)
                .SetParameter("SyncEndTime", Now)
                ' The status is chosen before ExecuteNonQueryCommand runs, so an error the log
                ' command reports afterwards never changes this row from Success to Failed.
                If DlErrMsg.Text = String.Empty Then
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Success.ToString, True)
                Else
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Failed.ToString, True)
                End If
                .SetParameter("SyncTriggerMethod", Me.ProcessTriggerMethod.ToString, True)
                .SetParameter("SyncLog", DlErrMsg.Text, True)
                .ExecuteNonQueryCommand(DlErrMsg)
            End With
        Catch ex As Exception
            DlErrMsg.Add(ex.ToString)
        End Try
        ' When areas collect errors, their entry follows any terms entry in ProcessLog, so the
        ' entries keep the call order of StartProcess.
        If DlErrMsg.Count > 0 Then Me.ProcessLog.Add(DlErrMsg.Text)

    End Sub
    ''' <summary>
    ''' Same download-then-log pattern as DownloadAcTerm, for customer groups.
    ''' </summary>
    Private Sub DownloadAcCusGroup()
        Dim DLDate As DateTime = Now
        ' A new sync object is built for every step of every run. This class keeps nothing from
        ' one run to the next.
        Dim SyncObj As New SyncIMSAcCusGroup(Me.ProcessIsDownloadAll)
        Dim DlErrMsg As New SmartAccErrMsgList
        SyncObj.SynchronizeData(Me.pbarMaster, DlErrMsg)

        Try
            Dim cmd As SmartCommand = New SmartCommand("exec pfSetAcClientSocketSubCompSyncAsProcessLog @AcClientSocketID#s, @AcClientSocketSyncID#s, @SyncDate#d, @SyncStartTime#t, @SyncEndTime#t, @SyncStatus#s, @SyncTriggerMethod#s, @SyncLog#s ")
            With cmd
                .SetParameter("AcClientSocketID", SmartClientEmbeddedDB.Instance.AcClientSocketID, True)
                ' Customer group rows are told apart from the AcCusUDGroup rows written by the
                ' next step only by this value.
                .SetParameter("AcClientSocketSyncID", SmartSyncControl.AcClientSocketSyncIDEnum.AcCusGroup.ToString, True)
                .SetParameter("SyncDate", Today)
                .SetParameter("SyncStartTime", DLDate)
                .SetParameter("SyncEndTime", Now)
                If DlErrMsg.Text = String.Empty Then
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Success.ToString, True)
                Else
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Failed.ToString, True)
                End If
                .SetParameter("SyncTriggerMethod", Me.ProcessTriggerMethod.ToString, True)
                .SetParameter("SyncLog", DlErrMsg.Text, True)
                .ExecuteNonQueryCommand(DlErrMsg)
            End With
        Catch ex As Exception
            ' An exception here is recorded even when the download itself reported nothing, so
            ' ProcessLog can hold an entry for a step whose row says Success, or whose row was
            ' never written.
            DlErrMsg.Add(ex.ToString)
        End Try
        If DlErrMsg.Count > 0 Then Me.ProcessLog.Add(DlErrMsg.Text)

    End Sub
    ''' <summary>
    ''' Same download-then-log pattern as DownloadAcTerm. The row is logged under AcCusUDGroup.
    ''' </summary>
    Private Sub DownloadAcCusUDGroup()
        Dim DLDate As DateTime = Now
        ' Builds the sync object for the group list logged under AcCusUDGroup, with the same flag
        ' every other step receives.
        Dim SyncObj As New SyncIMSAcCusUDGroup(Me.ProcessIsDownloadAll)
        Dim DlErrMsg As New SmartAccErrMsgList
        SyncObj.SynchronizeData(Me.pbarMaster, DlErrMsg)

        Try
            Dim cmd As SmartCommand = New SmartCommand("exec pfSetAcClientSocketSubCompSyncAsProcessLog @AcClientSocketID#s, @AcClientSocketSyncID#s, @SyncDate#d, @SyncStartTime#t, @SyncEndTime#t, @SyncStatus#s, @SyncTriggerMethod#s, @SyncLog#s ")
            With cmd
                .SetParameter("AcClientSocketID", SmartClientEmbeddedDB.Instance.AcClientSocketID, True)
                ' This ID must stay distinct from AcCusGroup; otherwise the two group steps would
                ' log rows that cannot be told apart.
                .SetParameter("AcClientSocketSyncID", SmartSyncControl.AcClientSocketSyncIDEnum.AcCusUDGroup.ToString, True)
                .SetParameter("SyncDate", Today)
                .SetParameter("SyncStartTime", DLDate)
                .SetParameter("SyncEndTime", Now)
                If DlErrMsg.Text = String.Empty Then
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Success.ToString, True)
                Else
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Failed.ToString, True)
                End If
                .SetParameter("SyncTriggerMethod", Me.ProcessTriggerMethod.ToString, True)
                .SetParameter("SyncLog", DlErrMsg.Text, True)
                .ExecuteNonQueryCommand(DlErrMsg)
            End With
        Catch ex As Exception
            DlErrMsg.Add(ex.ToString)
        End Try
        If DlErrMsg.Count > 0 Then Me.ProcessLog.Add(DlErrMsg.Text)

    End Sub
    ''' <summary>
    ''' Same download-then-log pattern as DownloadAcTerm, for salesman groups.
    ''' </summary>
    Private Sub DownloadAcSalesmanGroup()
        Dim DLDate As DateTime = Now
        ' Salesman groups use their own sync class and error list, so their errors never mark the
        ' salesman row below as Failed.
        Dim SyncObj As New SyncIMSAcSalesmanGroup(Me.ProcessIsDownloadAll)
        Dim DlErrMsg As New SmartAccErrMsgList
        SyncObj.SynchronizeData(Me.pbarMaster, DlErrMsg)

        Try
            Dim cmd As SmartCommand = New SmartCommand("exec pfSetAcClientSocketSubCompSyncAsProcessLog @AcClientSocketID#s, @AcClientSocketSyncID#s, @SyncDate#d, @SyncStartTime#t, @SyncEndTime#t, @SyncStatus#s, @SyncTriggerMethod#s, @SyncLog#s ")
            With cmd
                .SetParameter("AcClientSocketID", SmartClientEmbeddedDB.Instance.AcClientSocketID, True)
                .SetParameter("AcClientSocketSyncID", SmartSyncControl.AcClientSocketSyncIDEnum.AcSalesmanGroup.ToString, True)
                .SetParameter("SyncDate", Today)
                .SetParameter("SyncStartTime", DLDate)
                .SetParameter("SyncEndTime", Now)
                If DlErrMsg.Text = String.Empty Then
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Success.ToString, True)
                Else
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Failed.ToString, True)
                End If
                .SetParameter("SyncTriggerMethod", Me.ProcessTriggerMethod.ToString, True)
                ' Holds only salesman group messages, because DlErrMsg was created empty at the
                ' top of this method.
                .SetParameter("SyncLog", DlErrMsg.Text, True)
                .ExecuteNonQueryCommand(DlErrMsg)
            End With
        Catch ex As Exception
            DlErrMsg.Add(ex.ToString)
        End Try
        If DlErrMsg.Count > 0 Then Me.ProcessLog.Add(DlErrMsg.Text)

    End Sub
    ''' <summary>
    ''' Same download-then-log pattern as DownloadAcTerm, for salesmen.
    ''' </summary>
    Private Sub DownloadAcSalesman()
        Dim DLDate As DateTime = Now
        ' Runs after salesman groups on the same thread, so its start time is no earlier than the
        ' salesman group row's end time.
        Dim SyncObj As New SyncIMSAcSalesman(Me.ProcessIsDownloadAll)
        Dim DlErrMsg As New SmartAccErrMsgList
        SyncObj.SynchronizeData(Me.pbarMaster, DlErrMsg)

        Try
            Dim cmd As SmartCommand = New SmartCommand("exec pfSetAcClientSocketSubCompSyncAsProcessLog @AcClientSocketID#s, @AcClientSocketSyncID#s, @SyncDate#d, @SyncStartTime#t, @SyncEndTime#t, @SyncStatus#s, @SyncTriggerMethod#s, @SyncLog#s ")
            With cmd
                .SetParameter("AcClientSocketID", SmartClientEmbeddedDB.Instance.AcClientSocketID, True)
                ' A salesman row can say Failed while the salesman group row above says Success in
                ' the same run; the status is judged per step.
                .SetParameter("AcClientSocketSyncID", SmartSyncControl.AcClientSocketSyncIDEnum.AcSalesman.ToString, True)
                .SetParameter("SyncDate", Today)
                .SetParameter("SyncStartTime", DLDate)
                .SetParameter("SyncEndTime", Now)
                If DlErrMsg.Text = String.Empty Then
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Success.ToString, True)
                Else
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Failed.ToString, True)
                End If
                .SetParameter("SyncTriggerMethod", Me.ProcessTriggerMethod.ToString, True)
                .SetParameter("SyncLog", DlErrMsg.Text, True)
                .ExecuteNonQueryCommand(DlErrMsg)
            End With
        Catch ex As Exception
            DlErrMsg.Add(ex.ToString)
        End Try
        If DlErrMsg.Count > 0 Then Me.ProcessLog.Add(DlErrMsg.Text)

    End Sub
    ''' <summary>
    ''' Same download-then-log pattern as DownloadAcTerm, for currencies.
    ''' </summary>
    Private Sub DownloadAcCurrency()
        Dim DLDate As DateTime = Now
        ' Currencies use the same constructor argument as every other step. Only the class
        ' differs.
        Dim SyncObj As New SyncIMSAcCurrency(Me.ProcessIsDownloadAll)
        Dim DlErrMsg As New SmartAccErrMsgList
        SyncObj.SynchronizeData(Me.pbarMaster, DlErrMsg)

        Try
            Dim cmd As SmartCommand = New SmartCommand("exec pfSetAcClientSocketSubCompSyncAsProcessLog @AcClientSocketID#s, @AcClientSocketSyncID#s, @SyncDate#d, @SyncStartTime#t, @SyncEndTime#t, @SyncStatus#s, @SyncTriggerMethod#s, @SyncLog#s ")
            With cmd
                .SetParameter("AcClientSocketID", SmartClientEmbeddedDB.Instance.AcClientSocketID, True)
                ' Rows for currencies are logged under AcCurrency, which none of the other ten
                ' steps uses.
                .SetParameter("AcClientSocketSyncID", SmartSyncControl.AcClientSocketSyncIDEnum.AcCurrency.ToString, True)
                .SetParameter("SyncDate", Today)
                .SetParameter("SyncStartTime", DLDate)
                .SetParameter("SyncEndTime", Now)
                If DlErrMsg.Text = String.Empty Then
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Success.ToString, True)
                Else
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Failed.ToString, True)
                End If
                .SetParameter("SyncTriggerMethod", Me.ProcessTriggerMethod.ToString, True)
                .SetParameter("SyncLog", DlErrMsg.Text, True)
                .ExecuteNonQueryCommand(DlErrMsg)
            End With
        Catch ex As Exception
            DlErrMsg.Add(ex.ToString)
        End Try
        ' As in every step, this runs after the Try, so it also reports an exception caught while
        ' logging currencies.
        If DlErrMsg.Count > 0 Then Me.ProcessLog.Add(DlErrMsg.Text)

    End Sub
    ''' <summary>
    ''' Same download-then-log pattern as DownloadAcTerm, for member ethnic groups.
    ''' </summary>
    Private Sub DownloadAcMemberEthnic()
        Dim DLDate As DateTime = Now
        ' First of the three member lists, each built the same way with its own sync class.
        Dim SyncObj As New SyncIMSAcMemberEthnic(Me.ProcessIsDownloadAll)
        Dim DlErrMsg As New SmartAccErrMsgList
        SyncObj.SynchronizeData(Me.pbarMaster, DlErrMsg)

        Try
            Dim cmd As SmartCommand = New SmartCommand("exec pfSetAcClientSocketSubCompSyncAsProcessLog @AcClientSocketID#s, @AcClientSocketSyncID#s, @SyncDate#d, @SyncStartTime#t, @SyncEndTime#t, @SyncStatus#s, @SyncTriggerMethod#s, @SyncLog#s ")
            With cmd
                .SetParameter("AcClientSocketID", SmartClientEmbeddedDB.Instance.AcClientSocketID, True)
                ' AcMemberEthnic keeps this list's rows apart from the income and occupation rows
                ' that follow.
                .SetParameter("AcClientSocketSyncID", SmartSyncControl.AcClientSocketSyncIDEnum.AcMemberEthnic.ToString, True)
                .SetParameter("SyncDate", Today)
                .SetParameter("SyncStartTime", DLDate)
                .SetParameter("SyncEndTime", Now)
                If DlErrMsg.Text = String.Empty Then
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Success.ToString, True)
                Else
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Failed.ToString, True)
                End If
                .SetParameter("SyncTriggerMethod", Me.ProcessTriggerMethod.ToString, True)
                .SetParameter("SyncLog", DlErrMsg.Text, True)
                .ExecuteNonQueryCommand(DlErrMsg)
            End With
        Catch ex As Exception
            DlErrMsg.Add(ex.ToString)
        End Try
        If DlErrMsg.Count > 0 Then Me.ProcessLog.Add(DlErrMsg.Text)

    End Sub
    ''' <summary>
    ''' Same download-then-log pattern as DownloadAcTerm, for member income bands.
    ''' </summary>
    Private Sub DownloadAcMemberIncome()
        Dim DLDate As DateTime = Now
        ' Income gets its own sync class and error list, so ethnic-list errors do not affect this
        ' row.
        Dim SyncObj As New SyncIMSAcMemberIncome(Me.ProcessIsDownloadAll)
        Dim DlErrMsg As New SmartAccErrMsgList
        SyncObj.SynchronizeData(Me.pbarMaster, DlErrMsg)

        Try
            Dim cmd As SmartCommand = New SmartCommand("exec pfSetAcClientSocketSubCompSyncAsProcessLog @AcClientSocketID#s, @AcClientSocketSyncID#s, @SyncDate#d, @SyncStartTime#t, @SyncEndTime#t, @SyncStatus#s, @SyncTriggerMethod#s, @SyncLog#s ")
            With cmd
                .SetParameter("AcClientSocketID", SmartClientEmbeddedDB.Instance.AcClientSocketID, True)
                ' Logged under AcMemberIncome, the second of the three member sync IDs.
                .SetParameter("AcClientSocketSyncID", SmartSyncControl.AcClientSocketSyncIDEnum.AcMemberIncome.ToString, True)
                .SetParameter("SyncDate", Today)
                .SetParameter("SyncStartTime", DLDate)
                .SetParameter("SyncEndTime", Now)
                If DlErrMsg.Text = String.Empty Then
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Success.ToString, True)
                Else
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Failed.ToString, True)
                End If
                .SetParameter("SyncTriggerMethod", Me.ProcessTriggerMethod.ToString, True)
                .SetParameter("SyncLog", DlErrMsg.Text, True)
                .ExecuteNonQueryCommand(DlErrMsg)
            End With
        Catch ex As Exception
            DlErrMsg.Add(ex.ToString)
        End Try
        If DlErrMsg.Count > 0 Then Me.ProcessLog.Add(DlErrMsg.Text)

    End Sub
    ''' <summary>
    ''' Same download-then-log pattern as DownloadAcTerm, for member occupations.
    ''' </summary>
    Private Sub DownloadAcMemberOccupation()
        Dim DLDate As DateTime = Now
        ' Last lookup step before customers, built with the same flag.
        Dim SyncObj As New SyncIMSAcMemberOccupation(Me.ProcessIsDownloadAll)
        Dim DlErrMsg As New SmartAccErrMsgList
        SyncObj.SynchronizeData(Me.pbarMaster, DlErrMsg)

        Try
            Dim cmd As SmartCommand = New SmartCommand("exec pfSetAcClientSocketSubCompSyncAsProcessLog @AcClientSocketID#s, @AcClientSocketSyncID#s, @SyncDate#d, @SyncStartTime#t, @SyncEndTime#t, @SyncStatus#s, @SyncTriggerMethod#s, @SyncLog#s ")
            With cmd
                .SetParameter("AcClientSocketID", SmartClientEmbeddedDB.Instance.AcClientSocketID, True)
                ' Logged under AcMemberOccupation, the third member sync ID.
                .SetParameter("AcClientSocketSyncID", SmartSyncControl.AcClientSocketSyncIDEnum.AcMemberOccupation.ToString, True)
                .SetParameter("SyncDate", Today)
                .SetParameter("SyncStartTime", DLDate)
                .SetParameter("SyncEndTime", Now)
                If DlErrMsg.Text = String.Empty Then
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Success.ToString, True)
                Else
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Failed.ToString, True)
                End If
                .SetParameter("SyncTriggerMethod", Me.ProcessTriggerMethod.ToString, True)
                .SetParameter("SyncLog", DlErrMsg.Text, True)
                .ExecuteNonQueryCommand(DlErrMsg)
            End With
        Catch ex As Exception
            DlErrMsg.Add(ex.ToString)
        End Try
        ' Any entry added here is the last lookup-list entry in ProcessLog before the customer
        ' step's.
        If DlErrMsg.Count > 0 Then Me.ProcessLog.Add(DlErrMsg.Text)

    End Sub
    ''' <summary>
    ''' Same download-then-log pattern as DownloadAcTerm, for customers. It runs last in
    ''' StartProcess.
    ''' </summary>
    Private Sub DownloadAcCustomer()
        Dim DLDate As DateTime = Now
        ' The customer download runs only after the ten lookup steps have each returned without
        ' throwing.
        Dim SyncObj As New SyncIMSAcCustomer(Me.ProcessIsDownloadAll)
        Dim DlErrMsg As New SmartAccErrMsgList
        ' Customer errors collect in this step's own list, apart from any errors the lookup steps
        ' recorded.
        SyncObj.SynchronizeData(Me.pbarMaster, DlErrMsg)

        Try
            Dim cmd As SmartCommand = New SmartCommand("exec pfSetAcClientSocketSubCompSyncAsProcessLog @AcClientSocketID#s, @AcClientSocketSyncID#s, @SyncDate#d, @SyncStartTime#t, @SyncEndTime#t, @SyncStatus#s, @SyncTriggerMethod#s, @SyncLog#s ")
            With cmd
                .SetParameter("AcClientSocketID", SmartClientEmbeddedDB.Instance.AcClientSocketID, True)
                ' Logged under Customer, the same ID the constructor gives the panel.
                .SetParameter("AcClientSocketSyncID", SmartSyncControl.AcClientSocketSyncIDEnum.Customer.ToString, True)
                .SetParameter("SyncDate", Today)
                .SetParameter("SyncStartTime", DLDate)
                .SetParameter("SyncEndTime", Now)
                If DlErrMsg.Text = String.Empty Then
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Success.ToString, True)
                Else
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Failed.ToString, True)
                End If
                .SetParameter("SyncTriggerMethod", Me.ProcessTriggerMethod.ToString, True)
                .SetParameter("SyncLog", DlErrMsg.Text, True)
                ' If this log write throws, the Catch below keeps the error, and StartProcess then
                ' simply ends, because this is its last call.
                .ExecuteNonQueryCommand(DlErrMsg)
            End With
        Catch ex As Exception
            DlErrMsg.Add(ex.ToString)
        End Try
        ' This is the last point at which this class adds to ProcessLog in a run.
        If DlErrMsg.Count > 0 Then Me.ProcessLog.Add(DlErrMsg.Text)

    End Sub

End Class
