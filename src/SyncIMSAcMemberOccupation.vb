' Synchronises the member occupation lookup from the server to the branch database.
' SynchronizeData first runs the server select procedure with the socket ID, the
' AcMemberOccupation last sync date and an update-only flag. It then walks the returned rows,
' building one add-or-update call per row. Each call's generated script is executed separately on
' the branch, so a failed row is logged without undoing rows that already succeeded.
Imports DevExpress.XtraEditors
Public Class SyncIMSAcMemberOccupation
    Inherits SmartSync

    Public Sub New(DownloadAll As Boolean)
        IsFreshDownloadAll = DownloadAll
    End Sub

    Public Sub SynchronizeData(pbarMaster As ProgressBarControl, ByRef eRscMaster As SmartAccErrMsgList)
        Dim cmdSmartMaster As New SmartCommand("Exec pfSyncIMSAcMemberOccupationSelect @AcClientSocketID#s, @IsUpdateOnly#s, @LastSyncDate#t")
        cmdSmartMaster.SetParameter("AcClientSocketID", AcClientSocketID, True)
        cmdSmartMaster.SetParameter("LastSyncDate", GetLastSyncDateByType(SmartSyncControl.AcClientSocketSyncIDEnum.AcMemberOccupation))
        ' The flag follows IsFreshDownloadAll as set in the constructor: N for a full download, Y
        ' otherwise.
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
            Dim cmdMaster As New SmartBranchCommand("Exec pfSyncIMSAcMemberOccupationAddNewUpdateExists @AcMemberOccupationID#s, @AcMemberOccupationDesc#s, @CreateBy#s, @CreateDate#t, @EditBy#s, @EditDate#t, @Stamp#n")
            cmdMaster.SetParameter("AcMemberOccupationID", drv("AcMemberOccupationID").ToString, True)
            cmdMaster.SetParameter("AcMemberOccupationDesc", drv("AcMemberOccupationDesc").ToString, True)
            cmdMaster.SetParameter("CreateBy", drv("CreateBy").ToString, True)
            ' A null CreateDate throws here, outside the Try, so the sync stops instead of the
            ' row being logged. A null EditDate is sent as NULL.
            cmdMaster.SetParameter("CreateDate", Convert.ToDateTime(drv("CreateDate")))
            cmdMaster.SetParameter("EditBy", drv("EditBy").ToString, True)
            cmdMaster.SetParameter("EditDate", If(IsDBNull(drv("EditDate")), "", drv("EditDate")))
            cmdMaster.SetParameter("Stamp", drv("Stamp").ToString, True)
            sbScript.AppendLine(cmdMaster.GenerateScript(cmdMaster.SQL))
            Dim eRsc As New SmartAccErrMsgList
            ' The exception's ToString text goes into eRscMaster, and control returns to the loop,
            ' so one bad occupation row does not block the others.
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
