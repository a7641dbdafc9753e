' Pulls salesman group rows from the server with pfSyncIMSAcSalesmanGroupSelect, either all of
' them or only updates depending on the constructor flag. Each row is written to the branch
' through pfSyncIMSAcSalesmanGroupAddNewUpdateExists. Rows run one script at a time, so a failing
' row only adds its exception text to eRscMaster and the loop moves on.
Imports SmartAccLibrary
Public Class SyncIMSAcSalesmanGroup
	Inherits SmartSync
	Public Sub New(DownloadAll As Boolean)
		Me.IsFreshDownloadAll = DownloadAll
	End Sub

	Public Sub SynchronizeData(pbarMaster As DevExpress.XtraEditors.ProgressBarControl, ByRef eRscMaster As SmartAccErrMsgList)
		Dim com As New SmartCommand("Exec pfSyncIMSAcSalesmanGroupSelect @AcClientSocketID#s, @IsUpdateOnly#s, @LastSyncDate#t")
		com.SetParameter("AcClientSocketID", Me.AcClientSocketID, True)
		com.SetParameter("LastSyncDate", GetLastSyncDateByType(SmartSyncControl.AcClientSocketSyncIDEnum.AcSalesmanGroup))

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
			Dim tsk As New SmartBranchCommand("Exec pfSyncIMSAcSalesmanGroupAddNewUpdateExists @AcSalesmanGroupID#s, @AcSalesmanGroupDesc#s, @CreateBy#s, @CreateDate#t, @EditBy#s, @EditDate#t, @Stamp#n")
			With tsk
				.SetParameter("AcSalesmanGroupID", rw("AcSalesmanGroupID").ToString, True)
				.SetParameter("AcSalesmanGroupDesc", rw("AcSalesmanGroupDesc").ToString, True)
				.SetParameter("CreateBy", rw("CreateBy").ToString, True)
				' A null CreateDate throws InvalidCastException here, before the Try, which ends
				' the loop for all later rows.
				.SetParameter("CreateDate", Convert.ToDateTime(rw("CreateDate")))
				.SetParameter("EditBy", rw("EditBy").ToString, True)
				' A null EditDate is sent as NULL.
				.SetParameter("EditDate", If(IsDBNull(rw("EditDate")), "", rw("EditDate")))
				.SetParameter("Stamp", rw("Stamp").ToString, True)
				sm.AppendLine(.GenerateScript(.SQL))
			End With
			' A new list is made for each row, so each failed row adds one entry, its full
			' exception text, to eRscMaster.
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
