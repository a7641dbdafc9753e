' Fetches company rows with pfSyncIMSAcCompanySelect, using the Company last sync date and the
' constructor's download-all flag. Each row is written to the branch by running
' pfSyncIMSAcCompanyAddNewUpdateExists as its own script. The progress bar tracks rows as they are
' processed. A failure while running one row's script is added to eRscMaster and the rest still
' run.
Imports SmartAccLibrary
Public Class SyncIMSCommonCompany
	Inherits SmartSync
	Public Sub New(DownloadAll As Boolean)
		Me.IsFreshDownloadAll = DownloadAll
	End Sub

	Public Sub SynchronizeData(pbarMaster As DevExpress.XtraEditors.ProgressBarControl, ByRef eRscMaster As SmartAccErrMsgList)
		Dim com As New SmartCommand("Exec pfSyncIMSAcCompanySelect @AcClientSocketID#s, @IsUpdateOnly#s, @LastSyncDate#t")
		com.SetParameter("AcClientSocketID", Me.AcClientSocketID, True)
		' Reads the last sync time stored for the Company sync type; it is sent even on a fresh
		' download.
		com.SetParameter("LastSyncDate", GetLastSyncDateByType(SmartSyncControl.AcClientSocketSyncIDEnum.Company))

		' A fresh download asks for all rows with IsUpdateOnly = "N"; otherwise "Y" limits the
		' pull to updates.
		If Me.IsFreshDownloadAll = True Then
			com.SetParameter("IsUpdateOnly", "N", True)
		Else
			com.SetParameter("IsUpdateOnly", "Y", True)
		End If

		Me.dtServerData = com.ExecuteDataTable(eRscMaster)

		pbarMaster.Position = 0
		' Maximum is the row count and Position is raised before each row, so 5 rows end at 5 of
		' 5; with no rows the loop never runs.
		pbarMaster.Properties.Maximum = dtServerData.Rows.Count
		For Each rw As DataRow In Me.dtServerData.Rows
			pbarMaster.Position = pbarMaster.Position + 1
			System.Windows.Forms.Application.DoEvents()
			Dim sm As New System.Text.StringBuilder
			Dim tsk As New SmartBranchCommand("Exec pfSyncIMSAcCompanyAddNewUpdateExists @AcCompanyID#s, @AcCompanyName#s, @RegistrationNo#s, @TaxGstRegistrationNo#s, @AcCurrencyID#s, @Address1#s, @Address2#s, @Address3#s, @Address4#s, @Phone#s, @Fax#s, @Email#s, @Website#s, @ReportHeader#s, @CreateBy#s, @CreateDate#t, @EditBy#s, @EditDate#t, @Stamp#n")
			With tsk
				.SetParameter("AcCompanyID", rw("AcCompanyID").ToString, True)
				.SetParameter("AcCompanyName", rw("AcCompanyName").ToString, True)
				.SetParameter("RegistrationNo", rw("RegistrationNo").ToString, True)
				.SetParameter("TaxGstRegistrationNo", rw("TaxGstRegistrationNo").ToString, True)
				.SetParameter("AcCurrencyID", rw("AcCurrencyID").ToString, True)
				.SetParameter("Address1", rw("Address1").ToString, True)
				.SetParameter("Address2", rw("Address2").ToString, True)
				.SetParameter("Address3", rw("Address3").ToString, True)
				.SetParameter("Address4", rw("Address4").ToString, True)
				.SetParameter("Phone", rw("Phone").ToString, True)
				.SetParameter("Fax", rw("Fax").ToString, True)

				.SetParameter("Email", rw("Email").ToString, True)
				.SetParameter("Website", rw("Website").ToString, True)
				.SetParameter("ReportHeader", rw("ReportHeader").ToString, True)
				.SetParameter("CreateBy", rw("CreateBy").ToString, True)
				' CreateDate is converted before the Try, so a null one ends the sync for all
				' remaining rows. A null EditDate is sent as NULL.
				.SetParameter("CreateDate", Convert.ToDateTime(rw("CreateDate")))
				.SetParameter("EditBy", rw("EditBy").ToString, True)
				.SetParameter("EditDate", If(IsDBNull(rw("EditDate")), "", rw("EditDate")))
				.SetParameter("Stamp", rw("Stamp").ToString, True)
				' GenerateScript turns the parameter set into script text, and that text, not tsk,
				' is what runs on the branch.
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
