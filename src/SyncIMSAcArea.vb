' Downloads area records from the server and writes each one to the local store with its own
' command. The server query takes the client socket ID, the last AcArea sync date from SmartSync
' and an update-only flag set from IsFreshDownloadAll, and its rows are kept in dtServerData. Each
' row is turned into a script by one SmartBranchCommand and run by a second one. The progress bar
' is stepped and window messages are pumped between rows.
Imports System.Text
Imports DevExpress.XtraEditors

Public Class SyncIMSAcArea
    Inherits SmartSync

#Region "..:: Shared Property "

#End Region

#Region "..:: Functions "

    ''' <summary>
    ''' The base constructor runs first and sets the flag to False, so this assignment decides its
    ''' final value.
    ''' </summary>
    Public Sub New(ByVal DownloadAll As Boolean)
        Me.IsFreshDownloadAll = DownloadAll
    End Sub

    Public Sub SynchronizeData(ByVal pbarMaster As ProgressBarControl, ByRef eRscMaster As SmartAccErrMsgList)
        'Get Header Data from IMS
        Dim oCmd As New SmartCommand("Exec pfSyncIMSAcAreaSelect @AcClientSocketID#s, @IsUpdateOnly#s, @LastSyncDate#t")
        oCmd.SetParameter("AcClientSocketID", AcClientSocketID, True)
        oCmd.SetParameter("LastSyncDate", GetLastSyncDateByType(SmartSyncControl.AcClientSocketSyncIDEnum.AcArea))
        ' A fresh download sends "N" and otherwise "Y"; the last sync date is passed in both
        ' cases.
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
            ' Stepped before the row is written, so with 3 rows the bar shows 1, 2 and 3 and
            ' reaches Maximum as the last row starts. With no rows the loop is skipped.
            pbarMaster.Position += 1
            Application.DoEvents()

            Dim sbAddEdit = New StringBuilder
            With New SmartBranchCommand("Exec pfSyncIMSAcAreaAddNewUpdateExists @AcAreaID#s, @AcAreaDesc#s, @CreateBy#s, @CreateDate#t, @EditBy#s, @EditDate#t, @Stamp#n")
                .SetParameter("AcAreaID", drData.Item("AcAreaID").ToString, True)
                .SetParameter("AcAreaDesc", drData.Item("AcAreaDesc").ToString, True)
                .SetParameter("CreateBy", drData.Item("CreateBy").ToString, True)
                ' A null EditDate is sent as NULL. CreateDate is converted outside the Try, so a
                ' null one ends the whole loop, not just this row.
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
