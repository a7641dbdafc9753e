' Downloads customer-group records from the server and applies them one row at a time to the local
' store. The select uses the client socket ID, the last AcCusGroup sync date and an update-only
' flag, "N" for a fresh download and "Y" otherwise. Its rows are kept in dtServerData. For each
' row, a parameterised call is rendered into a script and then executed by a second
' SmartBranchCommand, while the progress bar advances once for each row.
Imports System.Text
Imports DevExpress.XtraEditors

Public Class SyncIMSAcCusGroup
    Inherits SmartSync

#Region "..:: Shared Property "

#End Region

#Region "..:: Functions "

    Public Sub New(ByVal DownloadAll As Boolean)
        Me.IsFreshDownloadAll = DownloadAll
    End Sub

    'Group
    Public Sub SynchronizeData(ByVal pbarMaster As ProgressBarControl, ByRef eRscMaster As SmartAccErrMsgList)
        'Get Header Data from IMS
        Dim oCmd As New SmartCommand("Exec pfSyncIMSAcCusGroupSelect @AcClientSocketID#s, @IsUpdateOnly#s, @LastSyncDate#t")
        oCmd.SetParameter("AcClientSocketID", AcClientSocketID, True)
        oCmd.SetParameter("LastSyncDate", GetLastSyncDateByType(SmartSyncControl.AcClientSocketSyncIDEnum.AcCusGroup))
        If IsFreshDownloadAll Then
            oCmd.SetParameter("IsUpdateOnly", "N", True)
        Else
            oCmd.SetParameter("IsUpdateOnly", "Y", True)
        End If
        ' Errors from the fetch go into the caller's eRscMaster, which is passed ByRef, so the
        ' same list gathers both fetch errors and errors from writing each row.
        dtServerData = oCmd.ExecuteDataTable(eRscMaster)

        'Update to Local
        pbarMaster.Position = 0
        ' Position is set to 0 before this and Maximum equals the row count, so the bar fills
        ' exactly once for each call.
        pbarMaster.Properties.Maximum = dtServerData.Rows.Count
        For Each drData As DataRow In dtServerData.Rows
            pbarMaster.Position += 1
            ' Lets the form repaint the bar and handle pending input between rows, since the loop
            ' runs on the calling thread.
            Application.DoEvents()

            Dim sbAddEdit = New StringBuilder
            With New SmartBranchCommand("Exec pfSyncIMSAcCusGroupAddNewUpdateExists @AcCusGroupID#s, @AcCusGroupDesc#s, @CreateBy#s, @CreateDate#t, @EditBy#s, @EditDate#t, @Stamp#n")
                .SetParameter("AcCusGroupID", drData.Item("AcCusGroupID").ToString, True)
                .SetParameter("AcCusGroupDesc", drData.Item("AcCusGroupDesc").ToString, True)
                .SetParameter("CreateBy", drData.Item("CreateBy").ToString, True)
                ' A null EditDate is sent as NULL. CreateDate is converted before the Try, so a
                ' null one stops the loop for all remaining rows.
                .SetParameter("CreateDate", Convert.ToDateTime(drData.Item("CreateDate")))
                .SetParameter("EditBy", drData.Item("EditBy").ToString, True)
                .SetParameter("EditDate", If(IsDBNull(drData.Item("EditDate")), "", drData.Item("EditDate")))
                .SetParameter("Stamp", drData.Item("Stamp").ToString, True)
                sbAddEdit.AppendLine(.GenerateScript(.SQL))

                Dim eRsc As New SmartAccErrMsgList
                Try
                    With New SmartBranchCommand(sbAddEdit.ToString)
                        .ExecuteNonQueryCommand(eRscMaster)
                    End With
                Catch ex As Exception
                    eRsc.Add(ex.ToString)
                    eRscMaster.Add(eRsc.Text)
                End Try
            End With
        Next
    End Sub

#End Region

End Class
