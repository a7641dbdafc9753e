' Downloads supplier master rows with pfSyncIMSAcSupplierSelect and upserts each one on the branch
' through pfSyncIMSAcSupplierAddNewUpdateExists. The constructor flag selects a full or
' update-only pull. Unlike the other sync classes here, every column is passed as text, so no
' per-row conversion can throw. Each row runs as its own script, and its execution errors are
' appended to eRscMaster.
Imports SmartAccLibrary
Public Class SyncIMSAcSupplier
	Inherits SmartSync
	Public Sub New(DownloadAll As Boolean)
		Me.IsFreshDownloadAll = DownloadAll
	End Sub

	Public Sub SynchronizeData(pbarMaster As DevExpress.XtraEditors.ProgressBarControl, ByRef eRscMaster As SmartAccErrMsgList)
		Dim com As New SmartCommand("Exec pfSyncIMSAcSupplierSelect @AcClientSocketID#s, @IsUpdateOnly#s, @LastSyncDate#t")
		com.SetParameter("AcClientSocketID", Me.AcClientSocketID, True)
		' Uses the Supplier sync type to look up the last sync date, not an Ac-prefixed one like
		' the other classes.
		com.SetParameter("LastSyncDate", GetLastSyncDateByType(SmartSyncControl.AcClientSocketSyncIDEnum.Supplier))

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
			' Lets the form repaint and respond between rows while the loop runs on the calling
			' thread.
			System.Windows.Forms.Application.DoEvents()
			Dim sm As New System.Text.StringBuilder
			' The procedure takes 34 parameters and each is set below by name; a column missing
			' from dtServerData throws ArgumentException here, outside the Try, and stops the
			' sync.
			Dim tsk As New SmartBranchCommand("Exec pfSyncIMSAcSupplierAddNewUpdateExists @AcSupplierID#s,@AcSupplierName#s,@AcTermID#s, @AcCurrencyID#s, @AcSupGroupID#s, @AcSupUDGroupID#s, @BillingAddress1#s, @BillingAddress2#s, @BillingAddress3#s, @BillingAddress4#s,@BillingTel1#s,@BillingTel2#s,@BillingFax1#s,@BillingFax2#s,@BillingPostalCode#s,@BillingContact1#s,@BillingContact2#s,@BillingEmail#s,@BillingHomePage#s,@IsActive#s ,@Notes#s,@CreateBy#s,@CreateDate#t,@EditBy#s,@EditDate#t,@Stamp#n,@IsGSTRegister#s, @GSTRegisterNumber#s, @IsGSTSelfBilled#s, @GSTSelfBilledApprovalNumber#s, @BusinessRegisterNumber#s, @AcTaxID#s, @AcSupplierNickName#s, @PurchasePriceIsGSTInclusive#s")
			With tsk
				.SetParameter("AcSupplierID", rw("AcSupplierID").ToString, True)
				.SetParameter("AcSupplierName", rw("AcSupplierName").ToString, True)
				.SetParameter("AcTermID", rw("AcTermID").ToString, True)
				.SetParameter("AcCurrencyID", rw("AcCurrencyID").ToString, True)
				.SetParameter("AcSupGroupID", rw("AcSupGroupID").ToString, True)
				.SetParameter("AcSupUDGroupID", rw("AcSupUDGroupID").ToString, True)

				.SetParameter("BillingAddress1", rw("BillingAddress1").ToString, True)
				.SetParameter("BillingAddress2", rw("BillingAddress2").ToString, True)
				.SetParameter("BillingAddress3", rw("BillingAddress3").ToString, True)
				.SetParameter("BillingAddress4", rw("BillingAddress4").ToString, True)
				.SetParameter("BillingTel1", rw("BillingTel1").ToString, True)
				.SetParameter("BillingTel2", rw("BillingTel2").ToString, True)
				.SetParameter("BillingFax1", rw("BillingFax1").ToString, True)
				.SetParameter("BillingFax2", rw("BillingFax2").ToString, True)
				.SetParameter("BillingPostalCode", rw("BillingPostalCode").ToString, True)

				.SetParameter("BillingContact1", rw("BillingContact1").ToString, True)
				.SetParameter("BillingContact2", rw("BillingContact2").ToString, True)
				.SetParameter("BillingEmail", rw("BillingEmail").ToString, True)
				.SetParameter("BillingHomePage", rw("BillingHomePage").ToString, True)


				.SetParameter("IsActive", rw("IsActive").ToString, True)
				.SetParameter("Notes", rw("Notes").ToString, True)
				.SetParameter("CreateBy", rw("CreateBy").ToString, True)
				' CreateDate, EditDate and Stamp go through ToString, so a null becomes an empty
				' string instead of throwing. A date is sent as text in the current culture's
				' format.
				.SetParameter("CreateDate", rw("CreateDate").ToString, True)
				.SetParameter("EditBy", rw("EditBy").ToString, True)
				.SetParameter("EditDate", rw("EditDate").ToString, True)
				.SetParameter("Stamp", rw("Stamp").ToString, True)
				.SetParameter("IsGSTRegister", rw("IsGSTRegister").ToString, True)
				.SetParameter("GSTRegisterNumber", rw("GSTRegisterNumber").ToString, True)
				.SetParameter("IsGSTSelfBilled", rw("IsGSTSelfBilled").ToString, True)
				.SetParameter("GSTSelfBilledApprovalNumber", rw("GSTSelfBilledApprovalNumber").ToString, True)
				.SetParameter("BusinessRegisterNumber", rw("BusinessRegisterNumber").ToString, True)
				.SetParameter("AcTaxID", rw("AcTaxID").ToString, True)
				.SetParameter("AcSupplierNickName", rw("AcSupplierNickName").ToString, True)
				.SetParameter("PurchasePriceIsGSTInclusive", rw("PurchasePriceIsGSTInclusive").ToString, True)
				' Each row produces its own one-line script, so a failing supplier does not hold
				' back the rest.
				sm.AppendLine(.GenerateScript(.SQL))
			End With
			Dim errList As New SmartAccErrMsgList
			Try
				Dim comBranch As New SmartBranchCommand(sm.ToString)
				comBranch.ExecuteNonQueryCommand(eRscMaster)
			Catch ex As Exception
				errList.Add(ex.ToString)
				' Adds the full exception text, stack trace included, to the shared list the
				' caller passed in.
				eRscMaster.Add(errList.Text)
			End Try
		Next
	End Sub
End Class
