' Fetches supplier group rows with pfSyncIMSAcSupGroupSelect and upserts each one on the branch
' with pfSyncIMSAcSupGroupAddNewUpdateExists. The constructor flag picks a full or update-only
' pull. Branch execution errors are collected per row in eRscMaster without stopping the loop.
Imports SmartAccLibrary
Public Class SyncIMSAcSupGroup
	Inherits SmartSync
	Public Sub New(DownloadAll As Boolean)
		Me.IsFreshDownloadAll = DownloadAll
	End Sub

	Public Sub SynchronizeData(pbarMaster As DevExpress.XtraEditors.ProgressBarControl, ByRef eRscMaster As SmartAccErrMsgList)
		Dim com As New SmartCommand("Exec pfSyncIMSAcSupGroupSelect @AcClientSocketID#s, @IsUpdateOnly#s, @LastSyncDate#t")
		com.SetParameter("AcClientSocketID", Me.AcClientSocketID, True)
		com.SetParameter("LastSyncDate", GetLastSyncDateByType(SmartSyncControl.AcClientSocketSyncIDEnum.AcSupGroup))

		' IsUpdateOnly is "N" for a fresh download and "Y" otherwise; the last sync date stored
		' for AcSupGroup is sent with both.
		If Me.IsFreshDownloadAll = True Then
			com.SetParameter("IsUpdateOnly", "N", True)
		Else
			com.SetParameter("IsUpdateOnly", "Y", True)
		End If

		Me.dtServerData = com.ExecuteDataTable(eRscMaster)

		pbarMaster.Position = 0
		pbarMaster.Properties.Maximum = dtServerData.Rows.Count
		For Each rw As DataRow In Me.dtServerData.Rows
			pbarMaster.Position = pbarMaster.Position + 1
			System.Windows.Forms.Application.DoEvents()
			Dim sm As New System.Text.StringBuilder
			Dim tsk As New SmartBranchCommand("Exec pfSyncIMSAcSupGroupAddNewUpdateExists @AcSupGroupID#s, @AcSupGroupDesc#s, @CreateBy#s, @CreateDate#t, @EditBy#s, @EditDate#t, @Stamp#n")
			With tsk
				.SetParameter("AcSupGroupID", rw("AcSupGroupID").ToString, True)
				.SetParameter("AcSupGroupDesc", rw("AcSupGroupDesc").ToString, True)
				.SetParameter("CreateBy", rw("CreateBy").ToString, True)
				.SetParameter("CreateDate", Convert.ToDateTime(rw("CreateDate")))
				.SetParameter("EditBy", rw("EditBy").ToString, True)
				' DBNull in EditDate is replaced by an empty string; any other value is passed as
				' the raw column object.
				.SetParameter("EditDate", If(IsDBNull(rw("EditDate")), "", rw("EditDate")))
				.SetParameter("Stamp", rw("Stamp").ToString, True)
				sm.AppendLine(.GenerateScript(.SQL))
			End With
			Dim errList As New SmartAccErrMsgList
			Try
				Dim comBranch As New SmartBranchCommand(sm.ToString)
				comBranch.ExecuteNonQueryCommand(eRscMaster)
			Catch ex As Exception
				errList.Add(ex.ToString)
				eRscMaster.Add(errList.Text)
			End Try
		Next
	End Sub
End Class
