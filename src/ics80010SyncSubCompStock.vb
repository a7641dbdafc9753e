' Downloads a fixed series of stock master data sets and records one result row per set.
' StartProcess calls the steps one after another on the calling thread. Each step builds a sync
' object, gives it the shared progress bar pbarMaster and its own message list, and then saves a
' row through a stored procedure. That row holds the step's ID, its date, start and end times,
' status, trigger method and message text. Each step's messages are then added to the shared
' ProcessLog. A step that throws from SynchronizeData stops the series, because that call sits
' outside each step's Try.
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports System.Security.Cryptography
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraEditors.Repository

Public Class ics80010SyncSubCompStock
    Inherits SmartSyncControlBase

    ''' <summary>
    ''' Sets the control's sync ID to the StockCompany enum name. DownloadStock also writes this
    ''' name as its step ID, so the control ID and that step's row use the same text.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        AcClientSocketSyncID = SmartSyncControl.AcClientSocketSyncIDEnum.StockCompany.ToString

    End Sub

    ''' <summary>
    ''' Runs eleven steps in a fixed order: brand, group, category, color, size, the three UD
    ''' groups, UOM, stock, then barcode. Every lookup set runs before DownloadStock and
    ''' DownloadStockBarcode. A step whose SynchronizeData throws ends this method at that point, so
    ''' no later step runs or records a row.
    ''' </summary>
    Protected Overrides Sub StartProcess()

        ' Handles pending window messages once before the chain starts. No further DoEvents call
        ' is made here between steps.
        Application.DoEvents()
        ' Each step finishes fully before the next one starts, including saving its log row. Steps
        ' never overlap on pbarMaster.
        DownloadStockBrand()
        DownloadStockGroup()
        DownloadStockCategory()
        DownloadStockColor()
        DownloadStockSize()
        DownloadStockUDGroup1()
        DownloadStockUDGroup2()
        DownloadStockUDGroup3()
        DownloadStockUom()
        ' DownloadStock is passed this control instance, as is DownloadStockBarcode after it. The
        ' other steps construct their sync objects with only the download-all flag.
        DownloadStock()
        DownloadStockBarcode()

    End Sub

    ''' <summary>
    ''' Hands the update request to DoUpdateNow in the base class, which owns how the process is
    ''' then started.
    ''' </summary>
    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        DoUpdateNow()
    End Sub

    ''' <summary>
    ''' Hands the full-download request to DoDownloadAllNow in the base class. Each step reads
    ''' ProcessIsDownloadAll when it builds its sync object.
    ''' </summary>
    Private Sub btnDownloadAll_Click(sender As Object, e As EventArgs) Handles btnDownloadAll.Click
        DoDownloadAllNow()
    End Sub

    ''' <summary>
    ''' First step of StartProcess. Every Download method below repeats this shape, and only the
    ''' sync class and the recorded sync ID change. A change to the log row or the status rule must
    ''' be made in each copy.
    ''' </summary>
    Private Sub DownloadStockBrand()
        ' The start time is taken before the sync object is built, so the recorded span covers
        ' construction as well as synchronization.
        Dim lcProcessStartTime As DateTime = Now
        ' ProcessIsDownloadAll is read once, here. A change to it during the step does not affect
        ' this sync object.
        Dim lcSyncIMSStockBrand As New SyncIMSStockBrand(ProcessIsDownloadAll)
        ' The download reports its problems through this step's own list. The status below is
        ' decided only by whether that list has any text afterwards, so an earlier step's
        ' messages do not fail this one.
        Dim lcProcessLog As SmartAccErrMsgList = New SmartAccErrMsgList()
        ' This call is outside the Try below. An exception here skips the log row, skips adding to
        ' ProcessLog, and leaves StartProcess.
        lcSyncIMSStockBrand.SynchronizeData(pbarMaster, lcProcessLog)
        Try
            ' The stored procedure receives eight named parameters. Each SetParameter name below
            ' must match one placeholder in this text.
            Dim lcCmd As SmartCommand = New SmartCommand("exec pfSetAcClientSocketSubCompSyncAsProcessLog @AcClientSocketID#s, @AcClientSocketSyncID#s, @SyncDate#d, @SyncStartTime#t, @SyncEndTime#t, @SyncStatus#s, @SyncTriggerMethod#s, @SyncLog#s ")
            With lcCmd
                .SetParameter("AcClientSocketID", SmartClientEmbeddedDB.Instance.AcClientSocketID, True)
                .SetParameter("AcClientSocketSyncID", SmartSyncControl.AcClientSocketSyncIDEnum.StockBrand.ToString, True)
                ' SyncDate and SyncEndTime are read after synchronization, but the start time was
                ' read before it. For example, a step starting at 23:59:50 and finishing at
                ' 00:00:10 stores the next day's date, a start time from the previous day, and an
                ' end time of 00:00:10.
                .SetParameter("SyncDate", Today)
                .SetParameter("SyncStartTime", lcProcessStartTime)
                ' Now is read when this parameter is set, after SynchronizeData returned. The end
                ' time therefore marks the end of the download, not of the log write.
                .SetParameter("SyncEndTime", Now)
                ' The status is Success only when the step's list is empty. Any text at all, even a
                ' warning, records the step as Failed.
                If lcProcessLog.Text = String.Empty Then
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Success.ToString, True)
                Else
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Failed.ToString, True)
                End If
                ' The trigger method comes from the base class and is the same for every step in
                ' one run.
                .SetParameter("SyncTriggerMethod", ProcessTriggerMethod.ToString, True)
                .SetParameter("SyncLog", lcProcessLog.Text, True)
                ' Errors from running the command go into the same list, but only after SyncStatus
                ' and SyncLog were already set. The saved row therefore never contains its own
                ' save error.
                .ExecuteNonQueryCommand(lcProcessLog)
            End With
        Catch ex As Exception
            ' This catch covers building the command and setting its parameters as well as
            ' executing it. Any of these failures is kept as the full exception text, not thrown.
            lcProcessLog.Add(ex.ToString)
        End Try
        ' The step's messages, with any error saving its log row, are added to ProcessLog.
        If lcProcessLog.Count > 0 Then ProcessLog.Add(lcProcessLog.Text)

    End Sub

    ''' <summary>
    ''' Second step. It has the same shape as DownloadStockBrand, using SyncIMSStockGroup and
    ''' recorded under the StockGroup ID.
    ''' </summary>
    Private Sub DownloadStockGroup()
        Dim lcProcessStartTime As DateTime = Now
        Dim lcSyncIMSStockGroup As New SyncIMSStockGroup(ProcessIsDownloadAll)
        Dim lcProcessLog As SmartAccErrMsgList = New SmartAccErrMsgList()
        lcSyncIMSStockGroup.SynchronizeData(pbarMaster, lcProcessLog)
        Try
            Dim lcCmd As SmartCommand = New SmartCommand("exec pfSetAcClientSocketSubCompSyncAsProcessLog @AcClientSocketID#s, @AcClientSocketSyncID#s, @SyncDate#d, @SyncStartTime#t, @SyncEndTime#t, @SyncStatus#s, @SyncTriggerMethod#s, @SyncLog#s ")
            With lcCmd
                .SetParameter("AcClientSocketID", SmartClientEmbeddedDB.Instance.AcClientSocketID, True)
                ' Each step writes its own enum name as the sync ID, so rows of different steps in
                ' one run can be told apart.
                .SetParameter("AcClientSocketSyncID", SmartSyncControl.AcClientSocketSyncIDEnum.StockGroup.ToString, True)
                .SetParameter("SyncDate", Today)
                .SetParameter("SyncStartTime", lcProcessStartTime)
                .SetParameter("SyncEndTime", Now)
                ' For example, if the group sync adds a single message to the list, this step is
                ' saved as Failed with that message as its log. With no messages, it is saved as
                ' Success with an empty log.
                If lcProcessLog.Text = String.Empty Then
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Success.ToString, True)
                Else
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Failed.ToString, True)
                End If
                .SetParameter("SyncTriggerMethod", ProcessTriggerMethod.ToString, True)
                .SetParameter("SyncLog", lcProcessLog.Text, True)
                .ExecuteNonQueryCommand(lcProcessLog)
            End With
        Catch ex As Exception
            lcProcessLog.Add(ex.ToString)
        End Try
        If lcProcessLog.Count > 0 Then ProcessLog.Add(lcProcessLog.Text)

    End Sub

    ''' <summary>
    ''' Third step. It synchronizes categories with SyncIMSStockCategory and records them under the
    ''' StockCategory ID.
    ''' </summary>
    Private Sub DownloadStockCategory()
        Dim lcProcessStartTime As DateTime = Now
        Dim lcSyncIMSStockCategory As New SyncIMSStockCategory(ProcessIsDownloadAll)
        Dim lcProcessLog As SmartAccErrMsgList = New SmartAccErrMsgList()
        lcSyncIMSStockCategory.SynchronizeData(pbarMaster, lcProcessLog)
        Try
            Dim lcCmd As SmartCommand = New SmartCommand("exec pfSetAcClientSocketSubCompSyncAsProcessLog @AcClientSocketID#s, @AcClientSocketSyncID#s, @SyncDate#d, @SyncStartTime#t, @SyncEndTime#t, @SyncStatus#s, @SyncTriggerMethod#s, @SyncLog#s ")
            With lcCmd
                .SetParameter("AcClientSocketID", SmartClientEmbeddedDB.Instance.AcClientSocketID, True)
                .SetParameter("AcClientSocketSyncID", SmartSyncControl.AcClientSocketSyncIDEnum.StockCategory.ToString, True)
                .SetParameter("SyncDate", Today)
                .SetParameter("SyncStartTime", lcProcessStartTime)
                ' The recorded span runs from the start time to this moment. For example, a start
                ' at 10:00:00 with synchronization returning at 10:00:45 stores a 45-second step.
                .SetParameter("SyncEndTime", Now)
                If lcProcessLog.Text = String.Empty Then
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Success.ToString, True)
                Else
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Failed.ToString, True)
                End If
                .SetParameter("SyncTriggerMethod", ProcessTriggerMethod.ToString, True)
                .SetParameter("SyncLog", lcProcessLog.Text, True)
                .ExecuteNonQueryCommand(lcProcessLog)
            End With
        Catch ex As Exception
            lcProcessLog.Add(ex.ToString)
        End Try
        ' ProcessLog receives one combined entry per step, holding this list's whole text, rather
        ' than one entry per message.
        If lcProcessLog.Count > 0 Then ProcessLog.Add(lcProcessLog.Text)

    End Sub

    ''' <summary>
    ''' Fourth step. It synchronizes colors with SyncIMSStockColor and records them under the
    ''' StockColor ID.
    ''' </summary>
    Private Sub DownloadStockColor()
        Dim lcProcessStartTime As DateTime = Now
        Dim lcSyncIMSStockColor As New SyncIMSStockColor(ProcessIsDownloadAll)
        Dim lcProcessLog As SmartAccErrMsgList = New SmartAccErrMsgList()
        lcSyncIMSStockColor.SynchronizeData(pbarMaster, lcProcessLog)
        Try
            Dim lcCmd As SmartCommand = New SmartCommand("exec pfSetAcClientSocketSubCompSyncAsProcessLog @AcClientSocketID#s, @AcClientSocketSyncID#s, @SyncDate#d, @SyncStartTime#t, @SyncEndTime#t, @SyncStatus#s, @SyncTriggerMethod#s, @SyncLog#s ")
            With lcCmd
                .SetParameter("AcClientSocketID", SmartClientEmbeddedDB.Instance.AcClientSocketID, True)
                .SetParameter("AcClientSocketSyncID", SmartSyncControl.AcClientSocketSyncIDEnum.StockColor.ToString, True)
                .SetParameter("SyncDate", Today)
                .SetParameter("SyncStartTime", lcProcessStartTime)
                .SetParameter("SyncEndTime", Now)
                ' The status is chosen from the list as it stood after synchronization. A later
                ' error saving the row does not change the status already set.
                If lcProcessLog.Text = String.Empty Then
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Success.ToString, True)
                Else
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Failed.ToString, True)
                End If
                .SetParameter("SyncTriggerMethod", ProcessTriggerMethod.ToString, True)
                .SetParameter("SyncLog", lcProcessLog.Text, True)
                .ExecuteNonQueryCommand(lcProcessLog)
            End With
        Catch ex As Exception
            lcProcessLog.Add(ex.ToString)
        End Try
        ' A step whose synchronization and row save both left the list empty adds nothing to
        ' ProcessLog.
        If lcProcessLog.Count > 0 Then ProcessLog.Add(lcProcessLog.Text)

    End Sub

    ''' <summary>
    ''' Fifth step. It synchronizes sizes with SyncIMSStockSize and records them under the StockSize
    ''' ID.
    ''' </summary>
    Private Sub DownloadStockSize()
        Dim lcProcessStartTime As DateTime = Now
        Dim lcSyncIMSStockSize As New SyncIMSStockSize(ProcessIsDownloadAll)
        Dim lcProcessLog As SmartAccErrMsgList = New SmartAccErrMsgList()
        lcSyncIMSStockSize.SynchronizeData(pbarMaster, lcProcessLog)
        Try
            Dim lcCmd As SmartCommand = New SmartCommand("exec pfSetAcClientSocketSubCompSyncAsProcessLog @AcClientSocketID#s, @AcClientSocketSyncID#s, @SyncDate#d, @SyncStartTime#t, @SyncEndTime#t, @SyncStatus#s, @SyncTriggerMethod#s, @SyncLog#s ")
            With lcCmd
                .SetParameter("AcClientSocketID", SmartClientEmbeddedDB.Instance.AcClientSocketID, True)
                .SetParameter("AcClientSocketSyncID", SmartSyncControl.AcClientSocketSyncIDEnum.StockSize.ToString, True)
                .SetParameter("SyncDate", Today)
                .SetParameter("SyncStartTime", lcProcessStartTime)
                .SetParameter("SyncEndTime", Now)
                If lcProcessLog.Text = String.Empty Then
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Success.ToString, True)
                Else
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Failed.ToString, True)
                End If
                .SetParameter("SyncTriggerMethod", ProcessTriggerMethod.ToString, True)
                .SetParameter("SyncLog", lcProcessLog.Text, True)
                .ExecuteNonQueryCommand(lcProcessLog)
            End With
        Catch ex As Exception
            ' The exception is kept in this step's list only. It appears in ProcessLog through the
            ' check below, and the next step still runs.
            lcProcessLog.Add(ex.ToString)
        End Try
        If lcProcessLog.Count > 0 Then ProcessLog.Add(lcProcessLog.Text)

    End Sub

    ''' <summary>
    ''' Sixth step, the first of three UD group steps. Each one uses its own sync class and enum
    ''' member, numbered 1 to 3.
    ''' </summary>
    Private Sub DownloadStockUDGroup1()
        Dim lcProcessStartTime As DateTime = Now
        Dim lcSyncIMSStockUDGroup1 As New SyncIMSStockUDGroup1(ProcessIsDownloadAll)
        Dim lcProcessLog As SmartAccErrMsgList = New SmartAccErrMsgList()
        lcSyncIMSStockUDGroup1.SynchronizeData(pbarMaster, lcProcessLog)
        Try
            Dim lcCmd As SmartCommand = New SmartCommand("exec pfSetAcClientSocketSubCompSyncAsProcessLog @AcClientSocketID#s, @AcClientSocketSyncID#s, @SyncDate#d, @SyncStartTime#t, @SyncEndTime#t, @SyncStatus#s, @SyncTriggerMethod#s, @SyncLog#s ")
            With lcCmd
                .SetParameter("AcClientSocketID", SmartClientEmbeddedDB.Instance.AcClientSocketID, True)
                .SetParameter("AcClientSocketSyncID", SmartSyncControl.AcClientSocketSyncIDEnum.StockUDGroup1.ToString, True)
                .SetParameter("SyncDate", Today)
                .SetParameter("SyncStartTime", lcProcessStartTime)
                .SetParameter("SyncEndTime", Now)
                If lcProcessLog.Text = String.Empty Then
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Success.ToString, True)
                Else
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Failed.ToString, True)
                End If
                .SetParameter("SyncTriggerMethod", ProcessTriggerMethod.ToString, True)
                .SetParameter("SyncLog", lcProcessLog.Text, True)
                .ExecuteNonQueryCommand(lcProcessLog)
            End With
        Catch ex As Exception
            lcProcessLog.Add(ex.ToString)
        End Try
        If lcProcessLog.Count > 0 Then ProcessLog.Add(lcProcessLog.Text)

    End Sub

    ''' <summary>
    ''' Seventh step. It synchronizes SyncIMSStockUDGroup2 data and records it under the
    ''' StockUDGroup2 ID.
    ''' </summary>
    Private Sub DownloadStockUDGroup2()
        Dim lcProcessStartTime As DateTime = Now
        Dim lcSyncIMSStockUDGroup2 As New SyncIMSStockUDGroup2(ProcessIsDownloadAll)
        Dim lcProcessLog As SmartAccErrMsgList = New SmartAccErrMsgList()
        lcSyncIMSStockUDGroup2.SynchronizeData(pbarMaster, lcProcessLog)
        Try
            Dim lcCmd As SmartCommand = New SmartCommand("exec pfSetAcClientSocketSubCompSyncAsProcessLog @AcClientSocketID#s, @AcClientSocketSyncID#s, @SyncDate#d, @SyncStartTime#t, @SyncEndTime#t, @SyncStatus#s, @SyncTriggerMethod#s, @SyncLog#s ")
            With lcCmd
                .SetParameter("AcClientSocketID", SmartClientEmbeddedDB.Instance.AcClientSocketID, True)
                .SetParameter("AcClientSocketSyncID", SmartSyncControl.AcClientSocketSyncIDEnum.StockUDGroup2.ToString, True)
                .SetParameter("SyncDate", Today)
                .SetParameter("SyncStartTime", lcProcessStartTime)
                .SetParameter("SyncEndTime", Now)
                If lcProcessLog.Text = String.Empty Then
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Success.ToString, True)
                Else
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Failed.ToString, True)
                End If
                .SetParameter("SyncTriggerMethod", ProcessTriggerMethod.ToString, True)
                .SetParameter("SyncLog", lcProcessLog.Text, True)
                .ExecuteNonQueryCommand(lcProcessLog)
            End With
        Catch ex As Exception
            lcProcessLog.Add(ex.ToString)
        End Try
        If lcProcessLog.Count > 0 Then ProcessLog.Add(lcProcessLog.Text)

    End Sub

    ''' <summary>
    ''' Eighth step. It synchronizes SyncIMSStockUDGroup3 data and records it under the
    ''' StockUDGroup3 ID.
    ''' </summary>
    Private Sub DownloadStockUDGroup3()
        Dim lcProcessStartTime As DateTime = Now
        Dim lcSyncIMSStockUDGroup3 As New SyncIMSStockUDGroup3(ProcessIsDownloadAll)
        Dim lcProcessLog As SmartAccErrMsgList = New SmartAccErrMsgList()
        lcSyncIMSStockUDGroup3.SynchronizeData(pbarMaster, lcProcessLog)
        Try
            Dim lcCmd As SmartCommand = New SmartCommand("exec pfSetAcClientSocketSubCompSyncAsProcessLog @AcClientSocketID#s, @AcClientSocketSyncID#s, @SyncDate#d, @SyncStartTime#t, @SyncEndTime#t, @SyncStatus#s, @SyncTriggerMethod#s, @SyncLog#s ")
            With lcCmd
                .SetParameter("AcClientSocketID", SmartClientEmbeddedDB.Instance.AcClientSocketID, True)
                .SetParameter("AcClientSocketSyncID", SmartSyncControl.AcClientSocketSyncIDEnum.StockUDGroup3.ToString, True)
                .SetParameter("SyncDate", Today)
                .SetParameter("SyncStartTime", lcProcessStartTime)
                .SetParameter("SyncEndTime", Now)
                If lcProcessLog.Text = String.Empty Then
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Success.ToString, True)
                Else
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Failed.ToString, True)
                End If
                .SetParameter("SyncTriggerMethod", ProcessTriggerMethod.ToString, True)
                .SetParameter("SyncLog", lcProcessLog.Text, True)
                .ExecuteNonQueryCommand(lcProcessLog)
            End With
        Catch ex As Exception
            lcProcessLog.Add(ex.ToString)
        End Try
        If lcProcessLog.Count > 0 Then ProcessLog.Add(lcProcessLog.Text)

    End Sub

    ''' <summary>
    ''' Ninth step, the last lookup set before stock. It uses SyncIMSStockUOM and the StockUOM enum
    ''' member, whose casing differs from this method's name.
    ''' </summary>
    Private Sub DownloadStockUom()
        Dim lcProcessStartTime As DateTime = Now
        Dim lcSyncIMSStockUOM As New SyncIMSStockUOM(ProcessIsDownloadAll)
        Dim lcProcessLog As SmartAccErrMsgList = New SmartAccErrMsgList()
        lcSyncIMSStockUOM.SynchronizeData(pbarMaster, lcProcessLog)
        Try
            Dim lcCmd As SmartCommand = New SmartCommand("exec pfSetAcClientSocketSubCompSyncAsProcessLog @AcClientSocketID#s, @AcClientSocketSyncID#s, @SyncDate#d, @SyncStartTime#t, @SyncEndTime#t, @SyncStatus#s, @SyncTriggerMethod#s, @SyncLog#s ")
            With lcCmd
                .SetParameter("AcClientSocketID", SmartClientEmbeddedDB.Instance.AcClientSocketID, True)
                .SetParameter("AcClientSocketSyncID", SmartSyncControl.AcClientSocketSyncIDEnum.StockUOM.ToString, True)
                .SetParameter("SyncDate", Today)
                .SetParameter("SyncStartTime", lcProcessStartTime)
                .SetParameter("SyncEndTime", Now)
                If lcProcessLog.Text = String.Empty Then
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Success.ToString, True)
                Else
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Failed.ToString, True)
                End If
                .SetParameter("SyncTriggerMethod", ProcessTriggerMethod.ToString, True)
                .SetParameter("SyncLog", lcProcessLog.Text, True)
                .ExecuteNonQueryCommand(lcProcessLog)
            End With
        Catch ex As Exception
            lcProcessLog.Add(ex.ToString)
        End Try
        If lcProcessLog.Count > 0 Then ProcessLog.Add(lcProcessLog.Text)

    End Sub

    ''' <summary>
    ''' Eleventh and final step of StartProcess. Its row is the last one written in a run.
    ''' </summary>
    Private Sub DownloadStockBarcode()
        Dim lcProcessStartTime As DateTime = Now
        ' Unlike most steps, the barcode sync object also receives this control instance along
        ' with the download-all flag.
        Dim lcSyncIMSStockBarcode As New SyncIMSStockBarcode(ProcessIsDownloadAll, Me)
        Dim lcProcessLog As SmartAccErrMsgList = New SmartAccErrMsgList()
        lcSyncIMSStockBarcode.SynchronizeData(pbarMaster, lcProcessLog)
        Try
            Dim lcCmd As SmartCommand = New SmartCommand("exec pfSetAcClientSocketSubCompSyncAsProcessLog @AcClientSocketID#s, @AcClientSocketSyncID#s, @SyncDate#d, @SyncStartTime#t, @SyncEndTime#t, @SyncStatus#s, @SyncTriggerMethod#s, @SyncLog#s ")
            With lcCmd
                .SetParameter("AcClientSocketID", SmartClientEmbeddedDB.Instance.AcClientSocketID, True)
                ' The barcode row is recorded under the StockBarcode ID.
                .SetParameter("AcClientSocketSyncID", SmartSyncControl.AcClientSocketSyncIDEnum.StockBarcode.ToString, True)
                .SetParameter("SyncDate", Today)
                .SetParameter("SyncStartTime", lcProcessStartTime)
                .SetParameter("SyncEndTime", Now)
                If lcProcessLog.Text = String.Empty Then
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Success.ToString, True)
                Else
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Failed.ToString, True)
                End If
                .SetParameter("SyncTriggerMethod", ProcessTriggerMethod.ToString, True)
                .SetParameter("SyncLog", lcProcessLog.Text, True)
                .ExecuteNonQueryCommand(lcProcessLog)
            End With
        Catch ex As Exception
            lcProcessLog.Add(ex.ToString)
        End Try
        ' After this step, ProcessLog holds the combined messages of every step in the run that
        ' had any.
        If lcProcessLog.Count > 0 Then ProcessLog.Add(lcProcessLog.Text)

    End Sub

    ''' <summary>
    ''' Synchronizes company data with SyncIMSCommonCompany and records the row under the Company
    ''' ID. It keeps the same status and logging rules as the stock steps.
    ''' </summary>
    Private Sub DownloadCompany()
        Dim lcProcessStartTime As DateTime = Now
        Dim lcSyncIMSCommonCompany As New SyncIMSCommonCompany(ProcessIsDownloadAll)
        Dim lcProcessLog As SmartAccErrMsgList = New SmartAccErrMsgList()
        ' As in every step, an exception from SynchronizeData is not caught in this method.
        lcSyncIMSCommonCompany.SynchronizeData(pbarMaster, lcProcessLog)
        Try
            Dim lcCmd As SmartCommand = New SmartCommand("exec pfSetAcClientSocketSubCompSyncAsProcessLog @AcClientSocketID#s, @AcClientSocketSyncID#s, @SyncDate#d, @SyncStartTime#t, @SyncEndTime#t, @SyncStatus#s, @SyncTriggerMethod#s, @SyncLog#s ")
            With lcCmd
                .SetParameter("AcClientSocketID", SmartClientEmbeddedDB.Instance.AcClientSocketID, True)
                .SetParameter("AcClientSocketSyncID", SmartSyncControl.AcClientSocketSyncIDEnum.Company.ToString, True)
                .SetParameter("SyncDate", Today)
                .SetParameter("SyncStartTime", lcProcessStartTime)
                .SetParameter("SyncEndTime", Now)
                If lcProcessLog.Text = String.Empty Then
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Success.ToString, True)
                Else
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Failed.ToString, True)
                End If
                .SetParameter("SyncTriggerMethod", ProcessTriggerMethod.ToString, True)
                .SetParameter("SyncLog", lcProcessLog.Text, True)
                .ExecuteNonQueryCommand(lcProcessLog)
            End With
        Catch ex As Exception
            lcProcessLog.Add(ex.ToString)
        End Try
        If lcProcessLog.Count > 0 Then ProcessLog.Add(lcProcessLog.Text)

    End Sub

    ''' <summary>
    ''' Synchronizes location data with SyncIMSCommonLocation and records the row under the Location
    ''' ID. It keeps the same status and logging rules as the other steps.
    ''' </summary>
    Private Sub DownloadLocation()
        Dim lcProcessStartTime As DateTime = Now
        Dim lcSyncIMSCommonLocation As New SyncIMSCommonLocation(ProcessIsDownloadAll)
        Dim lcProcessLog As SmartAccErrMsgList = New SmartAccErrMsgList()
        lcSyncIMSCommonLocation.SynchronizeData(pbarMaster, lcProcessLog)
        Try
            Dim lcCmd As SmartCommand = New SmartCommand("exec pfSetAcClientSocketSubCompSyncAsProcessLog @AcClientSocketID#s, @AcClientSocketSyncID#s, @SyncDate#d, @SyncStartTime#t, @SyncEndTime#t, @SyncStatus#s, @SyncTriggerMethod#s, @SyncLog#s ")
            With lcCmd
                .SetParameter("AcClientSocketID", SmartClientEmbeddedDB.Instance.AcClientSocketID, True)
                .SetParameter("AcClientSocketSyncID", SmartSyncControl.AcClientSocketSyncIDEnum.Location.ToString, True)
                .SetParameter("SyncDate", Today)
                .SetParameter("SyncStartTime", lcProcessStartTime)
                .SetParameter("SyncEndTime", Now)
                If lcProcessLog.Text = String.Empty Then
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Success.ToString, True)
                Else
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Failed.ToString, True)
                End If
                .SetParameter("SyncTriggerMethod", ProcessTriggerMethod.ToString, True)
                .SetParameter("SyncLog", lcProcessLog.Text, True)
                .ExecuteNonQueryCommand(lcProcessLog)
            End With
        Catch ex As Exception
            lcProcessLog.Add(ex.ToString)
        End Try
        If lcProcessLog.Count > 0 Then ProcessLog.Add(lcProcessLog.Text)

    End Sub

    ''' <summary>
    ''' Tenth step, run after all lookup sets and before barcodes. It synchronizes the stock records
    ''' themselves with SyncIMSStockCompany.
    ''' </summary>
    Private Sub DownloadStock()
        Dim lcProcessStartTime As DateTime = Now
        ' Like the barcode step, this sync object also receives this control instance.
        Dim lcSyncIMSStockCompany As New SyncIMSStockCompany(ProcessIsDownloadAll, Me)
        Dim lcProcessLog As SmartAccErrMsgList = New SmartAccErrMsgList()
        lcSyncIMSStockCompany.SynchronizeData(pbarMaster, lcProcessLog)
        Try
            Dim lcCmd As SmartCommand = New SmartCommand("exec pfSetAcClientSocketSubCompSyncAsProcessLog @AcClientSocketID#s, @AcClientSocketSyncID#s, @SyncDate#d, @SyncStartTime#t, @SyncEndTime#t, @SyncStatus#s, @SyncTriggerMethod#s, @SyncLog#s ")
            With lcCmd
                .SetParameter("AcClientSocketID", SmartClientEmbeddedDB.Instance.AcClientSocketID, True)
                ' This step's ID is StockCompany, the same name the constructor assigns to the
                ' control.
                .SetParameter("AcClientSocketSyncID", SmartSyncControl.AcClientSocketSyncIDEnum.StockCompany.ToString, True)
                .SetParameter("SyncDate", Today)
                .SetParameter("SyncStartTime", lcProcessStartTime)
                .SetParameter("SyncEndTime", Now)
                If lcProcessLog.Text = String.Empty Then
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Success.ToString, True)
                Else
                    .SetParameter("SyncStatus", SmartSyncControl.ProcessStatusEnum.Failed.ToString, True)
                End If
                .SetParameter("SyncTriggerMethod", ProcessTriggerMethod.ToString, True)
                .SetParameter("SyncLog", lcProcessLog.Text, True)
                .ExecuteNonQueryCommand(lcProcessLog)
            End With
        Catch ex As Exception
            lcProcessLog.Add(ex.ToString)
        End Try
        ' Messages from the stock step reach ProcessLog before the barcode step adds its own.
        If lcProcessLog.Count > 0 Then ProcessLog.Add(lcProcessLog.Text)

    End Sub

End Class
