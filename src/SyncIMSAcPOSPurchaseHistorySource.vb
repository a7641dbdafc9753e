' Refreshes the branch copy of the POS purchase history source list from the server in a single
' batch. SynchronizeData selects rows with the socket ID, the POSPurHistorySource last sync date
' and the update-only flag. Unlike the per-row sync classes, it appends every row's add-or-update
' call to one script. That script is executed once after the loop, so a failure is logged once for
' the whole batch rather than per row.
Imports DevExpress.XtraEditors
Public Class SyncIMSAcPOSPurchaseHistorySource
    Inherits SmartSync

    Public Sub New(DownloadAll As Boolean)
        IsFreshDownloadAll = DownloadAll
    End Sub

    Public Sub SynchronizeData(pbarMaster As ProgressBarControl, ByRef eRscMaster As SmartAccErrMsgList)
        Dim cmdSmartMaster As New SmartCommand("Exec pfSyncIMSAcPOSPurchaseHistorySourceSelect @AcClientSocketID#s, @IsUpdateOnly#s, @LastSyncDate#t")
        cmdSmartMaster.SetParameter("AcClientSocketID", AcClientSocketID, True)
        cmdSmartMaster.SetParameter("LastSyncDate", GetLastSyncDateByType(SmartSyncControl.AcClientSocketSyncIDEnum.POSPurHistorySource))
        If IsFreshDownloadAll = True Then
            cmdSmartMaster.SetParameter("IsUpdateOnly", "N", True)
        Else
            cmdSmartMaster.SetParameter("IsUpdateOnly", "Y", True)
        End If
        dtServerData = cmdSmartMaster.ExecuteDataTable(eRscMaster)
        pbarMaster.Position = 0
        pbarMaster.Properties.Maximum = dtServerData.Rows.Count

        Dim sbScript As New Text.StringBuilder
        ' The truncate and every insert go into one script inside one transaction, so the table is
        ' emptied and refilled together. Only a full download empties it; an update keeps the
        ' rows that did not change.
        sbScript.AppendLine("BEGIN TRAN")
        If IsFreshDownloadAll Then sbScript.AppendLine("TRUNCATE TABLE AcPOSPurchaseHistorySource")
        ' When a full download returns no rows, the script still truncates and leaves the table
        ' empty.
        For Each drv As DataRow In dtServerData.Rows
            ' The progress bar advances while the script is being built. It therefore reaches its
            ' maximum before any SQL runs on the branch.
            pbarMaster.Position += 1
            Application.DoEvents()
            Dim sbScriptChild As New Text.StringBuilder
            Dim cmdMaster As New SmartBranchCommand("Exec pfSyncIMSAcPOSPurchaseHistorySourceAddNewUpdateExists @AcPOSPurchaseHistorySourceID#s, @AcPOSPurchaseHistorySourceDesc#s, @DatabaseName#s, @IsActive#s, @CreateBy#s, @CreateDate#t, @EditBy#s, @EditDate#t, @Stamp#n")
            cmdMaster.SetParameter("AcPOSPurchaseHistorySourceID", drv("AcPOSPurchaseHistorySourceID").ToString, True)
            cmdMaster.SetParameter("AcPOSPurchaseHistorySourceDesc", drv("AcPOSPurchaseHistorySourceDesc").ToString, True)
            cmdMaster.SetParameter("DatabaseName", drv("DatabaseName").ToString, True)
            cmdMaster.SetParameter("IsActive", drv("IsActive").ToString, True)
            cmdMaster.SetParameter("CreateBy", drv("CreateBy").ToString, True)
            cmdMaster.SetParameter("CreateDate", Convert.ToDateTime(drv("CreateDate")))
            cmdMaster.SetParameter("EditBy", drv("EditBy").ToString, True)
            cmdMaster.SetParameter("EditDate", If(IsDBNull(drv("EditDate")), "", drv("EditDate")))
            ' Stamp is converted with Convert.ToInt32 here. That throws on DBNull or on a value
            ' outside the Int32 range, before the script is ever run.
            cmdMaster.SetParameter("Stamp", Convert.ToInt32(drv("Stamp")))
            sbScript.AppendLine(cmdMaster.GenerateScript(cmdMaster.SQL))
        Next
        sbScript.AppendLine("COMMIT TRAN")

        ' Nothing reaches the branch until this single call. A failure is caught and its full text
        ' logged once in eRscMaster, with no per-row detail recorded.
        Dim eRsc As New SmartAccErrMsgList
        Try
            Dim cmd As New SmartBranchCommand(sbScript.ToString)
            cmd.ExecuteNonQueryCommand(eRscMaster)
        Catch ex As Exception
            eRsc.Add(ex.ToString)
            eRscMaster.Add(eRsc.Text)
        End Try
    End Sub
End Class
