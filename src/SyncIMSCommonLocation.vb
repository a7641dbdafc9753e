''' <summary>
''' Copies location records from the server into the branch database, one row at a time. A select
''' procedure is run with the client socket ID, the last Location sync date and an update-only flag,
''' and it returns a table. Each row of that table is turned into a call to an add-or-update
''' procedure and run as a branch command. The progress bar moves one step per row. An exception on
''' one row is added to eRscMaster, and the loop goes on to the next row.
''' </summary>
Public Class SyncIMSCommonLocation
    Inherits SmartSync

    Public Sub New(DownloadAll As Boolean)
        IsFreshDownloadAll = DownloadAll
    End Sub

    Public Sub SynchronizeData(pbarMaster As DevExpress.XtraEditors.ProgressBarControl, ByRef eRscMaster As SmartAccErrMsgList)


        Dim lCmd As New SmartCommand("Exec pfSyncIMSAcLocationSelect @AcClientSocketID#s, @IsUpdateOnly#s, @LastSyncDate#t")
        lCmd.SetParameter("AcClientSocketID", AcClientSocketID, True)
        lCmd.SetParameter("LastSyncDate", GetLastSyncDateByType(SmartSyncControl.AcClientSocketSyncIDEnum.Location))

        ' The flag comes from the constructor, so every call on this instance sends the same
        ' IsUpdateOnly value.
        If IsFreshDownloadAll Then
            lCmd.SetParameter("IsUpdateOnly", "N", True)
        Else
            lCmd.SetParameter("IsUpdateOnly", "Y", True)
        End If

        dtServerData = lCmd.ExecuteDataTable(eRscMaster)
        pbarMaster.Position = 0
        ' The maximum equals the row count, so the one step per row leaves the bar full after the
        ' last row.
        pbarMaster.Properties.Maximum = dtServerData.Rows.Count


        For Each lDataRow As DataRow In dtServerData.Rows
            pbarMaster.Position += 1
            ' DoEvents lets the form repaint the bar while this loop runs on the UI thread.
            Application.DoEvents()

            ' A new builder per row means each branch command holds only that row's script.
            Dim lStringBuilder As New System.Text.StringBuilder

            Dim lSQL As New SmartBranchCommand("Exec pfSyncIMSAcLocationAddNewUpdateExists @AcLocationID#s, @AcCompanyID#s, @AcLocationDesc#s, @Address1#s, @Address2#s, @Address3#s, @Address4#s, @Phone1#s, @Phone2#s, @Fax#s, @Contact1#s, @Contact2#s, @Attention#s, @CreateBy#s, @CreateDate#t, @EditBy#s, @EditDate#t, @Stamp#n ")

            With lSQL
                .SetParameter("AcLocationID", lDataRow("AcLocationID").ToString, True)
                .SetParameter("AcCompanyID", lDataRow("AcCompanyID").ToString, True)
                .SetParameter("AcLocationDesc", lDataRow("AcLocationDesc").ToString, True)
                .SetParameter("Address1", lDataRow("Address1").ToString, True)
                .SetParameter("Address2", lDataRow("Address2").ToString, True)
                .SetParameter("Address3", lDataRow("Address3").ToString, True)
                .SetParameter("Address4", lDataRow("Address4").ToString, True)
                .SetParameter("Phone1", lDataRow("Phone1").ToString, True)
                .SetParameter("Phone2", lDataRow("Phone2").ToString, True)
                .SetParameter("Fax", lDataRow("Fax").ToString, True)
                .SetParameter("Contact1", lDataRow("Contact1").ToString, True)
                .SetParameter("Contact2", lDataRow("Contact2").ToString, True)
                .SetParameter("Attention", lDataRow("Attention").ToString, True)
                .SetParameter("CreateBy", lDataRow("CreateBy").ToString, True)
                ' Convert.ToDateTime throws on a null CreateDate outside the Try, so such a row
                ' stops the whole loop. A null EditDate is sent as NULL.
                .SetParameter("CreateDate", Convert.ToDateTime(lDataRow("CreateDate")))
                .SetParameter("EditBy", lDataRow("EditBy").ToString, True)
                .SetParameter("EditDate", If(IsDBNull(lDataRow("EditDate")), "", lDataRow("EditDate")))
                .SetParameter("Stamp", lDataRow("Stamp").ToString, True)
            End With

            ' The script text produced by GenerateScript is what runs below, not lSQL itself.
            lStringBuilder.AppendLine(lSQL.GenerateScript(lSQL.SQL))

            ' A fresh list per row means eRscMaster receives only this row's exception text.
            Dim lErrMsg As New SmartAccErrMsgList
            Try
                Dim lBranchCmd As New SmartBranchCommand(lStringBuilder.ToString)
                lBranchCmd.ExecuteNonQueryCommand(eRscMaster)
            Catch ex As Exception
                lErrMsg.Add(ex.ToString)
                eRscMaster.Add(lErrMsg.Text)
            End Try

        Next
    End Sub

End Class
