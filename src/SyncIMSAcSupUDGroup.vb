' Fetches user-defined supplier group rows with pfSyncIMSAcSupUDGroupSelect, using the
' AcSupUDGroup last sync date and the constructor's download-all flag. Each row is then sent to
' the branch as its own script calling pfSyncIMSAcSupUDGroupAddNewUpdateExists. A failure while
' running one row's script is logged to eRscMaster and the remaining rows still run.
Imports SmartAccLibrary
Public Class SyncIMSAcSupUDGroup
    Inherits SmartSync
    Public Sub New(DownloadAll As Boolean)
        Me.IsFreshDownloadAll = DownloadAll
    End Sub

    Public Sub SynchronizeData(pbarMaster As DevExpress.XtraEditors.ProgressBarControl, ByRef eRscMaster As SmartAccErrMsgList)
        Dim com As New SmartCommand("Exec pfSyncIMSAcSupUDGroupSelect @AcClientSocketID#s, @IsUpdateOnly#s, @LastSyncDate#t")
        com.SetParameter("AcClientSocketID", Me.AcClientSocketID, True)
		com.SetParameter("LastSyncDate", GetLastSyncDateByType(SmartSyncControl.AcClientSocketSyncIDEnum.AcSupUDGroup))

		If Me.IsFreshDownloadAll = True Then
            com.SetParameter("IsUpdateOnly", "N", True)
        Else
            com.SetParameter("IsUpdateOnly", "Y", True)
        End If

        Me.dtServerData = com.ExecuteDataTable(eRscMaster)

        pbarMaster.Position = 0
        ' Maximum is the row count and Position is raised before each row, so 4 rows give
        ' positions 1 to 4; an empty result leaves the bar at 0.
        pbarMaster.Properties.Maximum = dtServerData.Rows.Count
        For Each rw As DataRow In Me.dtServerData.Rows
            pbarMaster.Position = pbarMaster.Position + 1
            System.Windows.Forms.Application.DoEvents()
            Dim sm As New System.Text.StringBuilder
			Dim tsk As New SmartBranchCommand("Exec pfSyncIMSAcSupUDGroupAddNewUpdateExists @AcSupUDGroupID#s, @AcSupUDGroupDesc#s, @CreateBy#s, @CreateDate#t, @EditBy#s, @EditDate#t, @Stamp#n")
            With tsk
                .SetParameter("AcSupUDGroupID", rw("AcSupUDGroupID").ToString, True)
                .SetParameter("AcSupUDGroupDesc", rw("AcSupUDGroupDesc").ToString, True)
                .SetParameter("CreateBy", rw("CreateBy").ToString, True)
                ' A null CreateDate throws InvalidCastException here, before the Try, and stops
                ' the sync for all remaining rows.
                .SetParameter("CreateDate", Convert.ToDateTime(rw("CreateDate")))
                .SetParameter("EditBy", rw("EditBy").ToString, True)
                .SetParameter("EditDate", If(IsDBNull(rw("EditDate")), "", rw("EditDate")))
                .SetParameter("Stamp", rw("Stamp").ToString, True)
                sm.AppendLine(.GenerateScript(.SQL))
            End With
            Dim errList As New SmartAccErrMsgList
            Try
                Dim comBranch As New SmartBranchCommand(sm.ToString)
                ' Only errors raised while building or running the branch script are caught here;
                ' eRscMaster is also passed to the call itself.
                comBranch.ExecuteNonQueryCommand(eRscMaster)
            Catch ex As Exception
                errList.Add(ex.ToString)
                eRscMaster.Add(errList.Text)
            End Try
        Next
    End Sub
End Class
