' Downloads currency records from the server and writes each one to the local store. The select
' takes the client socket ID, the last AcCurrency sync date and a "Y"/"N" update-only flag set
' from IsFreshDownloadAll, and the result lands in dtServerData. Each row's parameters are
' rendered into a script with GenerateScript, and a separate SmartBranchCommand executes that
' script. A failure while executing is recorded and the loop moves to the next row.
Imports System.Text
Imports DevExpress.XtraEditors

Public Class SyncIMSAcCurrency
    Inherits SmartSync

#Region "..:: Shared Property "

#End Region

#Region "..:: Functions "

    Public Sub New(ByVal DownloadAll As Boolean)
        Me.IsFreshDownloadAll = DownloadAll
    End Sub

    Public Sub SynchronizeData(ByVal pbarMaster As ProgressBarControl, ByRef eRscMaster As SmartAccErrMsgList)
        'Get Header Data from IMS
        Dim oCmd As New SmartCommand("Exec pfSyncIMSAcCurrencySelect @AcClientSocketID#s, @IsUpdateOnly#s, @LastSyncDate#t")
        oCmd.SetParameter("AcClientSocketID", AcClientSocketID, True)
        oCmd.SetParameter("LastSyncDate", GetLastSyncDateByType(SmartSyncControl.AcClientSocketSyncIDEnum.AcCurrency))
        If IsFreshDownloadAll Then
            oCmd.SetParameter("IsUpdateOnly", "N", True)
        Else
            oCmd.SetParameter("IsUpdateOnly", "Y", True)
        End If
        dtServerData = oCmd.ExecuteDataTable(eRscMaster)

        'Update to Local
        pbarMaster.Position = 0
        pbarMaster.Properties.Maximum = dtServerData.Rows.Count
        For Each drData As DataRow In dtServerData.Rows
            pbarMaster.Position += 1
            Application.DoEvents()

            ' A new builder for each row means each executed script holds only this row's
            ' statement, so a failing row leaves the other rows' scripts untouched.
            Dim sbAddEdit = New StringBuilder
            With New SmartBranchCommand("Exec pfSyncIMSAcCurrencyAddNewUpdateExists @AcCurrencyID#s, @AcCurrencyDesc#s, @CurrencySymbol#s, @CreateBy#s, @CreateDate#t, @EditBy#s, @EditDate#t, @Stamp#n, @CurrencyRate#n")
                .SetParameter("AcCurrencyID", drData.Item("AcCurrencyID").ToString, True)
                .SetParameter("AcCurrencyDesc", drData.Item("AcCurrencyDesc").ToString, True)
                .SetParameter("CurrencySymbol", drData.Item("CurrencySymbol").ToString, True)
                .SetParameter("CreateBy", drData.Item("CreateBy").ToString, True)
                ' Unlike the area and customer-group sync, CreateDate gets the same DBNull check
                ' as EditDate, so a missing create date does not end the loop.
                .SetParameter("CreateDate", If(IsDBNull(drData.Item("CreateDate")), "", drData.Item("CreateDate")))
                .SetParameter("EditBy", drData.Item("EditBy").ToString, True)
                .SetParameter("EditDate", If(IsDBNull(drData.Item("EditDate")), "", drData.Item("EditDate")))
                .SetParameter("Stamp", drData.Item("Stamp").ToString, True)
                ' The rate goes through Decimal, then Double, for the numeric parameter. A null
                ' date or rate is sent as NULL.
                .SetParameter("CurrencyRate", If(IsDBNull(drData.Item("CurrencyRate")), "", Convert.ToDouble(Convert.ToDecimal(drData.Item("CurrencyRate")))))
                sbAddEdit.AppendLine(.GenerateScript(.SQL))

                Dim eRsc As New SmartAccErrMsgList
                Try
                    With New SmartBranchCommand(sbAddEdit.ToString)
                        .ExecuteNonQueryCommand(eRscMaster)
                    End With
                Catch ex As Exception
                    ' A fresh list for each row carries only this exception's text, including its
                    ' stack trace, into eRscMaster, and the loop then goes on to the next row.
                    eRsc.Add(ex.ToString)
                    eRscMaster.Add(eRsc.Text)
                End Try
            End With
        Next
    End Sub

#End Region

End Class
