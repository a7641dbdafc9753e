' Copies member income band rows from the server into the branch database, one procedure call per
' row. SynchronizeData selects rows using the socket ID, the last sync date kept for the
' AcMemberIncome type and an update-only flag. The constructor's DownloadAll argument decides that
' flag. Each row's seven values fill the add-or-update procedure, whose script text is executed on
' the branch straight away, with progress shown on the supplied bar.
Imports DevExpress.XtraEditors
Public Class SyncIMSAcMemberIncome
    Inherits SmartSync

    Public Sub New(DownloadAll As Boolean)
        IsFreshDownloadAll = DownloadAll
    End Sub

    Public Sub SynchronizeData(pbarMaster As ProgressBarControl, ByRef eRscMaster As SmartAccErrMsgList)
        Dim cmdSmartMaster As New SmartCommand("Exec pfSyncIMSAcMemberIncomeSelect @AcClientSocketID#s, @IsUpdateOnly#s, @LastSyncDate#t")
        cmdSmartMaster.SetParameter("AcClientSocketID", AcClientSocketID, True)
        cmdSmartMaster.SetParameter("LastSyncDate", GetLastSyncDateByType(SmartSyncControl.AcClientSocketSyncIDEnum.AcMemberIncome))
        ' True sends N for a full download; False sends Y so the server treats the request as an
        ' update.
        If IsFreshDownloadAll = True Then
            cmdSmartMaster.SetParameter("IsUpdateOnly", "N", True)
        Else
            cmdSmartMaster.SetParameter("IsUpdateOnly", "Y", True)
        End If
        dtServerData = cmdSmartMaster.ExecuteDataTable(eRscMaster)
        pbarMaster.Position = 0
        pbarMaster.Properties.Maximum = dtServerData.Rows.Count

        For Each drv As DataRow In dtServerData.Rows
            pbarMaster.Position += 1
            Application.DoEvents()
            Dim sbScript As New Text.StringBuilder
            Dim cmdMaster As New SmartBranchCommand("Exec pfSyncIMSAcMemberIncomeAddNewUpdateExists @AcMemberIncomeID#s, @AcMemberIncomeDesc#s, @CreateBy#s, @CreateDate#t, @EditBy#s, @EditDate#t, @Stamp#n")
            cmdMaster.SetParameter("AcMemberIncomeID", drv("AcMemberIncomeID").ToString, True)
            cmdMaster.SetParameter("AcMemberIncomeDesc", drv("AcMemberIncomeDesc").ToString, True)
            cmdMaster.SetParameter("CreateBy", drv("CreateBy").ToString, True)
            ' Convert.ToDateTime throws on a null CreateDate. This is outside the Try, so it
            ' aborts the sync rather than logging the row. A null EditDate is sent as NULL.
            cmdMaster.SetParameter("CreateDate", Convert.ToDateTime(drv("CreateDate")))
            cmdMaster.SetParameter("EditBy", drv("EditBy").ToString, True)
            cmdMaster.SetParameter("EditDate", If(IsDBNull(drv("EditDate")), "", drv("EditDate")))
            cmdMaster.SetParameter("Stamp", drv("Stamp").ToString, True)
            sbScript.AppendLine(cmdMaster.GenerateScript(cmdMaster.SQL))
            ' The error list is new for every row, so eRscMaster receives each failed row's
            ' exception text as a separate entry while the remaining income rows are still
            ' applied.
            Dim eRsc As New SmartAccErrMsgList
            Try
                Dim cmd As New SmartBranchCommand(sbScript.ToString)
                cmd.ExecuteNonQueryCommand(eRscMaster)
            Catch ex As Exception
                eRsc.Add(ex.ToString)
                eRscMaster.Add(eRsc.Text)
            End Try
        Next
    End Sub
End Class
