' Pulls salesman rows from the server with pfSyncIMSAcSalesmanSelect and replays each row on the
' branch side by running pfSyncIMSAcSalesmanAddNewUpdateExists once per row. The constructor flag
' chooses between a full download and an update-only pull. SynchronizeData fills dtServerData,
' moves the progress bar one step per row, and records branch-side failures in eRscMaster. It then
' goes on to the next row.
Imports SmartAccLibrary
Public Class SyncIMSAcSalesman
	Inherits SmartSync
	Public Sub New(DownloadAll As Boolean)
		Me.IsFreshDownloadAll = DownloadAll
	End Sub

	Public Sub SynchronizeData(pbarMaster As DevExpress.XtraEditors.ProgressBarControl, ByRef eRscMaster As SmartAccErrMsgList)
		Dim com As New SmartCommand("Exec pfSyncIMSAcSalesmanSelect @AcClientSocketID#s, @IsUpdateOnly#s, @LastSyncDate#t")
		com.SetParameter("AcClientSocketID", Me.AcClientSocketID, True)
		com.SetParameter("LastSyncDate", GetLastSyncDateByType(SmartSyncControl.AcClientSocketSyncIDEnum.AcSalesman))

		' A fresh download sends IsUpdateOnly = "N" and any other run sends "Y"; the LastSyncDate
		' set above is sent in both cases.
		If Me.IsFreshDownloadAll = True Then
			com.SetParameter("IsUpdateOnly", "N", True)
		Else
			com.SetParameter("IsUpdateOnly", "Y", True)
		End If

		Me.dtServerData = com.ExecuteDataTable(eRscMaster)

		pbarMaster.Position = 0
		' Maximum equals the row count and Position rises by one before each row, so with 3 rows
		' it reads 1, 2, 3 and ends full; with no rows the loop is skipped.
		pbarMaster.Properties.Maximum = dtServerData.Rows.Count
		For Each rw As DataRow In Me.dtServerData.Rows
			pbarMaster.Position = pbarMaster.Position + 1
			' Lets the form repaint and handle input between rows, because the whole loop runs on
			' the calling thread.
			System.Windows.Forms.Application.DoEvents()
			Dim sm As New System.Text.StringBuilder
			Dim tsk As New SmartBranchCommand("Exec pfSyncIMSAcSalesmanAddNewUpdateExists @AcSalesmanID#s, @AcSalesmanName#s, @AcSalesmanGroupID#s, @SmPhoneNumber#s, @SmEmail#s, @SmCountry#s, @SmRegion#s, @SmCity#s, @SmPostalCode#s, @SmAddress#s, @SmNotes#s, @CreateBy#s, @CreateDate#t, @EditBy#s, @EditDate#t, @Stamp#n, @Active#s, @CommissionPercentage#n")
			With tsk
				.SetParameter("AcSalesmanID", rw("AcSalesmanID").ToString, True)
				.SetParameter("AcSalesmanName", rw("AcSalesmanName").ToString, True)
				.SetParameter("AcSalesmanGroupID", rw("AcSalesmanGroupID").ToString, True)
				.SetParameter("SmPhoneNumber", rw("SmPhoneNumber").ToString, True)
				.SetParameter("SmEmail", rw("SmEmail").ToString, True)
				.SetParameter("SmCountry", rw("SmCountry").ToString, True)
				.SetParameter("SmRegion", rw("SmRegion").ToString, True)
				.SetParameter("SmCity", rw("SmCity").ToString, True)
				.SetParameter("SmPostalCode", rw("SmPostalCode").ToString, True)
				.SetParameter("SmAddress", rw("SmAddress").ToString, True)
				.SetParameter("SmNotes", rw("SmNotes").ToString, True)
				.SetParameter("CreateBy", rw("CreateBy").ToString, True)
				' CreateDate is converted outside the Try, so a null one ends the whole sync,
				' not just this row. A null EditDate is sent as NULL.
				.SetParameter("CreateDate", Convert.ToDateTime(rw("CreateDate")))
				.SetParameter("EditBy", rw("EditBy").ToString, True)
				.SetParameter("EditDate", If(IsDBNull(rw("EditDate")), "", rw("EditDate")))
				.SetParameter("Stamp", rw("Stamp").ToString, True)
				.SetParameter("Active", rw("Active").ToString, True)
				' A null CommissionPercentage throws InvalidCastException here, outside the Try,
				' and ends the sync for every later row.
				.SetParameter("CommissionPercentage", Convert.ToDouble(Convert.ToDecimal(rw("CommissionPercentage"))))
				' Only the script text generated from tsk is kept; tsk itself is never executed.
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
