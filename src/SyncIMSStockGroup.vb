' Pulls stock group rows from the server through a select procedure keyed by the client socket ID
' and the last stock-group sync date, then replays each row into the branch database through an
' add-or-update procedure. The constructor's download-all flag decides whether only updates are
' requested. Rows are applied one at a time, and a failing row adds its error to the shared list
' while the loop goes on.
Imports System.Data.SqlClient
Imports SmartIMSSubCompClientSocket.SmartIMSLibrary

Public Class SyncIMSStockGroup
    Inherits SmartSync

    Public Sub New(ByVal DownloadAll As Boolean)
        IsFreshDownloadAll = DownloadAll
    End Sub

    Public Sub SynchronizeData(ByVal pbarMaster As DevExpress.XtraEditors.ProgressBarControl, ByRef eRscMaster As SmartAccErrMsgList)
        Dim SQLCommand As New SmartCommand("Exec pfSyncIMSAcStockGroupSelect @AcClientSocketID#s, @IsUpdateOnly#s, @LastSyncDate#t")
        SQLCommand.SetParameter("AcClientSocketID", AcClientSocketID, True)
        SQLCommand.SetParameter("LastSyncDate", GetLastSyncDateByType(SmartSyncControl.AcClientSocketSyncIDEnum.StockGroup))

        ' A fresh download sends IsUpdateOnly "N"; any other run sends "Y".
        If IsFreshDownloadAll Then
            SQLCommand.SetParameter("IsUpdateOnly", "N", True)
        Else
            SQLCommand.SetParameter("IsUpdateOnly", "Y", True)
        End If

        dtServerData = SQLCommand.ExecuteDataTable(eRscMaster)

        pbarMaster.Position = 0
        ' The maximum equals the row count, so the bar is full after the last row; with no rows it
        ' stays at zero.
        pbarMaster.Properties.Maximum = dtServerData.Rows.Count
        For Each drw As DataRow In dtServerData.Rows
            pbarMaster.Position += 1
            Application.DoEvents()

            Dim strSQLString As New System.Text.StringBuilder
            Dim InsUpdSQLCommand As New SmartBranchCommand("Exec pfSyncIMSAcStockGroupAddNewUpdateExists @AcStockGroupID#s, @AcStockGroupDesc#s, @CreateBy#s, @CreateDate#t, @EditBy#s, @EditDate#t, @Stamp#n, @MatrixGroupStockID#s, @MatrixGroupBarcode#s ")
            With InsUpdSQLCommand
                .SetParameter("AcStockGroupID", drw("AcStockGroupID").ToString, True)
                .SetParameter("AcStockGroupDesc", drw("AcStockGroupDesc").ToString, True)
                .SetParameter("CreateBy", drw("CreateBy").ToString, True)
                .SetParameter("CreateDate", Convert.ToDateTime(drw("CreateDate")))
                .SetParameter("EditBy", drw("EditBy").ToString, True)
                ' A null EditDate is sent as an empty string; any other value is passed through
                ' unconverted.
                .SetParameter("EditDate", If(IsDBNull(drw("EditDate")), "", drw("EditDate")))
                .SetParameter("Stamp", drw("Stamp").ToString, True)
                .SetParameter("MatrixGroupStockID", drw("MatrixGroupStockID").ToString, True)
                .SetParameter("MatrixGroupBarcode", drw("MatrixGroupBarcode").ToString, True)
                ' The script text is only built here and is run by a separate command below, so
                ' only its execution sits inside the Try.
                strSQLString.AppendLine(.GenerateScript(.SQL))
            End With

            Dim eRsc As New SmartAccErrMsgList
            Try
                Dim InsertSQLCommand As New SmartBranchCommand(strSQLString.ToString)
                InsertSQLCommand.ExecuteNonQueryCommand(eRscMaster)
            Catch ex As Exception
                eRsc.Add(ex.ToString)
                eRscMaster.Add(eRsc.Text)
            End Try

        Next
    End Sub
End Class
