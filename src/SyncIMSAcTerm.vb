' Fetches payment term rows with pfSyncIMSAcTermSelect, either in full or as updates since the
' AcTerm last sync date. Each row is upserted on the branch with
' pfSyncIMSAcTermAddNewUpdateExists. Branch execution errors are logged per row to eRscMaster
' while the loop continues.
Imports SmartAccLibrary
Public Class SyncIMSAcTerm
	Inherits SmartSync
	Public Sub New(DownloadAll As Boolean)
		Me.IsFreshDownloadAll = DownloadAll
	End Sub

	Public Sub SynchronizeData(pbarMaster As DevExpress.XtraEditors.ProgressBarControl, ByRef eRscMaster As SmartAccErrMsgList)
		Dim com As New SmartCommand("Exec pfSyncIMSAcTermSelect @AcClientSocketID#s, @IsUpdateOnly#s, @LastSyncDate#t")
		com.SetParameter("AcClientSocketID", Me.AcClientSocketID, True)
		com.SetParameter("LastSyncDate", GetLastSyncDateByType(SmartSyncControl.AcClientSocketSyncIDEnum.AcTerm))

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
			Dim tsk As New SmartBranchCommand("Exec pfSyncIMSAcTermAddNewUpdateExists @AcTermID#s, @AcTermDesc#s, @TermDays#n, @CreateBy#s, @CreateDate#t, @EditBy#s, @EditDate#t, @Stamp#n")
			With tsk
				.SetParameter("AcTermID", rw("AcTermID").ToString, True)
				.SetParameter("AcTermDesc", rw("AcTermDesc").ToString, True)
				' TermDays is converted outside the Try: a null throws and ends the sync, and a
				' fractional value is rounded to the nearest even integer, so 2.5 becomes 2.
				.SetParameter("TermDays", Convert.ToInt32(rw("TermDays")))
				.SetParameter("CreateBy", rw("CreateBy").ToString, True)
				.SetParameter("CreateDate", Convert.ToDateTime(rw("CreateDate")))
				.SetParameter("EditBy", rw("EditBy").ToString, True)
				' DBNull in EditDate is swapped for an empty string; otherwise the raw column
				' value is passed.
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
