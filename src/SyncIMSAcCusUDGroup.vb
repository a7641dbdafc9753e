' Downloads customer user-defined group rows from the server and applies them to the branch
' database one row at a time. SynchronizeData calls the server select procedure with three values:
' the client socket ID, the last sync date recorded for this type, and an update-only flag taken
' from IsFreshDownloadAll, which the constructor sets. The result is stored in the inherited
' dtServerData table. Each row then becomes an add-or-update procedure call whose generated script
' runs on the branch. When that run fails, the error goes into the shared list and later rows
' still run.
Imports DevExpress.XtraEditors
Public Class SyncIMSAcCusUDGroup
    Inherits SmartSync

    Public Sub New(DownloadAll As Boolean)
        IsFreshDownloadAll = DownloadAll
    End Sub

    Public Sub SynchronizeData(pbarMaster As ProgressBarControl, ByRef eRscMaster As SmartAccErrMsgList)
        Dim cmdSmartMaster As New SmartCommand("Exec pfSyncIMSAcCusUDGroupSelect @AcClientSocketID#s, @IsUpdateOnly#s, @LastSyncDate#t")
        cmdSmartMaster.SetParameter("AcClientSocketID", AcClientSocketID, True)
        cmdSmartMaster.SetParameter("LastSyncDate", GetLastSyncDateByType(SmartSyncControl.AcClientSocketSyncIDEnum.AcCusUDGroup))
        ' A full download sends N and any other run sends Y, so the flag depends only on the
        ' constructor argument.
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
            ' Pumps the message queue so the progress bar repaints during a long loop.
            Application.DoEvents()
            Dim sbScript As New Text.StringBuilder
            Dim cmdMaster As New SmartBranchCommand("Exec pfSyncIMSAcCusUDGroupAddNewUpdateExists @AcCusUDGroupID#s, @AcCusUDGroupDesc#s, @CreateBy#s, @CreateDate#t, @EditBy#s, @EditDate#t, @Stamp#n")
            cmdMaster.SetParameter("AcCusUDGroupID", drv("AcCusUDGroupID").ToString, True)
            cmdMaster.SetParameter("AcCusUDGroupDesc", drv("AcCusUDGroupDesc").ToString, True)
            cmdMaster.SetParameter("CreateBy", drv("CreateBy").ToString, True)
            ' A null EditDate is sent as NULL. Convert.ToDateTime throws on a null CreateDate
            ' outside the Try, so it stops the sync rather than logging the row.
            cmdMaster.SetParameter("CreateDate", Convert.ToDateTime(drv("CreateDate")))
            cmdMaster.SetParameter("EditBy", drv("EditBy").ToString, True)
            cmdMaster.SetParameter("EditDate", If(IsDBNull(drv("EditDate")), "", drv("EditDate")))
            cmdMaster.SetParameter("Stamp", drv("Stamp").ToString, True)
            sbScript.AppendLine(cmdMaster.GenerateScript(cmdMaster.SQL))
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
