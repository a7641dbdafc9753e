' Downloads customer records from the server and writes each one into the branch database through
' an add-or-update procedure. SynchronizeData fetches the rows with the same socket ID, last-sync
' date and update-only flag as the other sync classes, keyed here to the Customer sync type. It
' then maps every column of a row onto one long parameter list. Empty optional dates get fixed
' placeholders and point values are converted to decimals. Each row's script runs on its own, so a
' database error on one customer is logged in eRscMaster and the loop moves on.
Imports DevExpress.XtraEditors
Public Class SyncIMSAcCustomer
    Inherits SmartSync

    Public Sub New(DownloadAll As Boolean)
        IsFreshDownloadAll = DownloadAll
    End Sub

    Public Sub SynchronizeData(pbarMaster As ProgressBarControl, ByRef eRscMaster As SmartAccErrMsgList)
        Dim cmdSmartMaster As New SmartCommand("Exec pfSyncIMSAcCustomerSelect @AcClientSocketID#s, @IsUpdateOnly#s, @LastSyncDate#t")
        cmdSmartMaster.SetParameter("AcClientSocketID", AcClientSocketID, True)
        cmdSmartMaster.SetParameter("LastSyncDate", GetLastSyncDateByType(SmartSyncControl.AcClientSocketSyncIDEnum.Customer))
        If IsFreshDownloadAll = True Then
            cmdSmartMaster.SetParameter("IsUpdateOnly", "N", True)
        Else
            cmdSmartMaster.SetParameter("IsUpdateOnly", "Y", True)
        End If
        ' The rows are kept in the inherited dtServerData, and the progress bar maximum is set to
        ' their count so each loop pass advances it by one. Zero rows skips the loop entirely.
        dtServerData = cmdSmartMaster.ExecuteDataTable(eRscMaster)
        pbarMaster.Position = 0
        pbarMaster.Properties.Maximum = dtServerData.Rows.Count

        For Each drv As DataRow In dtServerData.Rows
            pbarMaster.Position += 1
            Application.DoEvents()
            Dim sbScript As New Text.StringBuilder
            ' Every name in this string is filled by a SetParameter call below. Adding a field
            ' means adding it both here and in the list of calls, and the stored procedure must
            ' accept it.
            Dim cmdMaster As New SmartBranchCommand("Exec pfSyncIMSAcCustomerAddNewUpdateExists @AcCustomerID#s,@AcCustomerName#s,@AcTermID#s,@AcAreaID#s,@AcCusGroupID#s,@AcCusUDGroupID#s,@BillingAddress1#s,@BillingAddress2#s,@BillingAddress3#s,@BillingAddress4#s ,@BillingTel1#s,@BillingTel2#s,@BillingFax1#s,@BillingFax2#s,@BillingPostalCode#s,@BillingContact1#s,@BillingContact2#s,@BillingEmail#s,@BillingHomePage#s,@IsActive#s ,@Notes#s,@CreateBy#s,@CreateDate#t,@EditBy#s,@EditDate#t,@Stamp#n,@AcCustomerNickName#s,@DateOfBirth#d,@IsMember#s,@Gender#s,@MemberNo#s,@MobileNo#s,@IdentityNo#s,@MemberJoinDate#d,@MemberExpireDate#d,@MemberMarriageDate#d,@AcMemberEthnicID#s,@AcMemberIncomeID#s,@AcMemberOccupationID#s,@MemberPointBalance#n,@MemberPointAccumulated#n,@PriceCode#s,@AcSalesmanID#s,@AcCurrencyID#s,@IsAllowPrintStatement#s,@IsAllowExceedCreditTerm#s,@IsAllowExceedCreditLimit#s,@LocalCreditLimit#n,@LocalBalanceAmount#n,@IsGSTRegister#s,@GSTRegisterNumber#s,@BusinessRegisterNumber#s,@AcTaxID#s, @IsAllowCreditSalesForPOS#s")
            cmdMaster.SetParameter("AcCustomerID", drv("AcCustomerID").ToString, True)
            cmdMaster.SetParameter("AcCustomerName", drv("AcCustomerName").ToString, True)
            cmdMaster.SetParameter("AcTermID", drv("AcTermID").ToString, True)
            cmdMaster.SetParameter("AcAreaID", drv("AcAreaID").ToString, True)
            cmdMaster.SetParameter("AcCusGroupID", drv("AcCusGroupID").ToString, True)
            cmdMaster.SetParameter("AcCusUDGroupID", drv("AcCusUDGroupID").ToString, True)
            cmdMaster.SetParameter("BillingAddress1", drv("BillingAddress1").ToString, True)
            cmdMaster.SetParameter("BillingAddress2", drv("BillingAddress2").ToString, True)
            cmdMaster.SetParameter("BillingAddress3", drv("BillingAddress3").ToString, True)
            cmdMaster.SetParameter("BillingAddress4", drv("BillingAddress4").ToString, True)
            cmdMaster.SetParameter("BillingTel1", drv("BillingTel1").ToString, True)
            cmdMaster.SetParameter("BillingTel2", drv("BillingTel2").ToString, True)
            cmdMaster.SetParameter("BillingFax1", drv("BillingFax1").ToString, True)
            cmdMaster.SetParameter("BillingFax2", drv("BillingFax2").ToString, True)
            cmdMaster.SetParameter("BillingPostalCode", drv("BillingPostalCode").ToString, True)
            cmdMaster.SetParameter("BillingContact1", drv("BillingContact1").ToString, True)
            cmdMaster.SetParameter("BillingContact2", drv("BillingContact2").ToString, True)
            cmdMaster.SetParameter("BillingEmail", drv("BillingEmail").ToString, True)
            cmdMaster.SetParameter("BillingHomePage", drv("BillingHomePage").ToString, True)
            cmdMaster.SetParameter("IsActive", drv("IsActive").ToString, True)
            cmdMaster.SetParameter("Notes", drv("Notes").ToString, True)
            cmdMaster.SetParameter("CreateBy", drv("CreateBy").ToString, True)
            ' CreateDate and EditDate go in as their ToString text rather than as converted dates.
            ' A null value therefore becomes an empty string here instead of reaching
            ' Convert.ToDateTime as in the smaller sync classes.
            cmdMaster.SetParameter("CreateDate", drv("CreateDate").ToString, True)
            cmdMaster.SetParameter("EditBy", drv("EditBy").ToString, True)
            cmdMaster.SetParameter("EditDate", drv("EditDate").ToString, True)
            cmdMaster.SetParameter("Stamp", drv("Stamp").ToString, True)
            cmdMaster.SetParameter("AcCustomerNickName", drv("AcCustomerNickName").ToString, True)
            ' DBNull.ToString returns an empty string, so this test catches a null birth date and
            ' sends 1 January 1899 instead. A filled value goes through Convert.ToDateTime, which
            ' throws on text it cannot parse and, being outside the Try, stops the loop.
            If drv("DateOfBirth").ToString = String.Empty Then
                cmdMaster.SetParameter("DateOfBirth", New Date(1899, 1, 1))
            Else
                cmdMaster.SetParameter("DateOfBirth", Convert.ToDateTime(drv("DateOfBirth")))
            End If
            cmdMaster.SetParameter("IsMember", drv("IsMember").ToString, True)
            cmdMaster.SetParameter("Gender", drv("Gender").ToString, True)
            cmdMaster.SetParameter("MemberNo", drv("MemberNo").ToString, True)
            cmdMaster.SetParameter("MobileNo", drv("MobileNo").ToString, True)
            cmdMaster.SetParameter("IdentityNo", drv("IdentityNo").ToString, True)
            If drv("MemberJoinDate").ToString = String.Empty Then
                cmdMaster.SetParameter("MemberJoinDate", New Date(1899, 1, 1))
            Else
                cmdMaster.SetParameter("MemberJoinDate", Convert.ToDateTime(drv("MemberJoinDate")))
            End If
            ' A missing expiry date becomes 1 January 3000 rather than 1899. For example, a null
            ' MemberExpireDate is sent as 3000-01-01, while a null MemberJoinDate is sent as
            ' 1899-01-01.
            If drv("MemberExpireDate").ToString = String.Empty Then
                cmdMaster.SetParameter("MemberExpireDate", New Date(3000, 1, 1))
            Else
                cmdMaster.SetParameter("MemberExpireDate", Convert.ToDateTime(drv("MemberExpireDate")))
            End If
            If drv("MemberMarriageDate").ToString = String.Empty Then
                cmdMaster.SetParameter("MemberMarriageDate", New Date(1899, 1, 1))
            Else
                cmdMaster.SetParameter("MemberMarriageDate", Convert.ToDateTime(drv("MemberMarriageDate")))
            End If
            cmdMaster.SetParameter("AcMemberEthnicID", drv("AcMemberEthnicID").ToString, True)
            cmdMaster.SetParameter("AcMemberIncomeID", drv("AcMemberIncomeID").ToString, True)
            cmdMaster.SetParameter("AcMemberOccupationID", drv("AcMemberOccupationID").ToString, True)
            ' Convert.ToDecimal throws on a DBNull point value, and this runs before the Try. A
            ' row with no point balance or no accumulated points therefore ends the whole sync
            ' instead of being logged.
            cmdMaster.SetParameter("MemberPointBalance", Convert.ToDecimal(drv("MemberPointBalance")))
            cmdMaster.SetParameter("MemberPointAccumulated", Convert.ToDecimal(drv("MemberPointAccumulated")))
            cmdMaster.SetParameter("PriceCode", drv("PriceCode").ToString, True)
            cmdMaster.SetParameter("AcSalesmanID", drv("AcSalesmanID").ToString, True)
            cmdMaster.SetParameter("AcCurrencyID", drv("AcCurrencyID").ToString, True)
            cmdMaster.SetParameter("IsAllowPrintStatement", drv("IsAllowPrintStatement").ToString, True)
            cmdMaster.SetParameter("IsAllowExceedCreditTerm", drv("IsAllowExceedCreditTerm").ToString, True)
            cmdMaster.SetParameter("IsAllowExceedCreditLimit", drv("IsAllowExceedCreditLimit").ToString, True)
            ' Credit limit and balance are passed as their ToString text, so a null value reaches
            ' the procedure as an empty string.
            cmdMaster.SetParameter("LocalCreditLimit", drv("LocalCreditLimit").ToString, True)
            cmdMaster.SetParameter("LocalBalanceAmount", drv("LocalBalanceAmount").ToString, True)
            cmdMaster.SetParameter("IsGSTRegister", drv("IsGSTRegister").ToString, True)
            cmdMaster.SetParameter("GSTRegisterNumber", drv("GSTRegisterNumber").ToString, True)
            cmdMaster.SetParameter("BusinessRegisterNumber", drv("BusinessRegisterNumber").ToString, True)
            cmdMaster.SetParameter("AcTaxID", drv("AcTaxID").ToString, True)
            cmdMaster.SetParameter("IsAllowCreditSalesForPOS", drv("IsAllowCreditSalesForPOS").ToString, True)
            ' GenerateScript turns the command and its parameters into script text. The builder
            ' holds only this one row's script, which is then run through a fresh
            ' SmartBranchCommand.
            sbScript.AppendLine(cmdMaster.GenerateScript(cmdMaster.SQL))
            Dim eRsc As New SmartAccErrMsgList
            ' ExecuteNonQueryCommand receives eRscMaster directly. Exceptions that escape it are
            ' caught here, and their full ToString text is put in the per-row eRsc and copied into
            ' eRscMaster, so the next customer is still processed.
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
