' Copies user-defined stock group 2 records, with their matrix stock ID and barcode, from rows
' selected through SmartCommand into the database reached by SmartBranchCommand. The constructor
' fixes whether the select asks for all rows or only updates. SynchronizeData fills the inherited
' dtServerData, then turns each row into a separate add-or-update call built by GenerateScript and
' runs it. Per-row exceptions are logged so the remaining rows still sync, and all messages gather
' in eRscMaster.
Imports SmartIMSSubCompClientSocket.SmartIMSLibrary
Imports DevExpress.XtraEditors

Public Class SyncIMSStockUDGroup2
    Inherits SmartSync
    Public Sub New(ByVal DownloadAll As Boolean)
        IsFreshDownloadAll = DownloadAll
    End Sub
    Public Sub SynchronizeData(ByVal pbarMaster As ProgressBarControl, ByRef eRscMaster As SmartAccErrMsgList)
        Dim cmd As New SmartCommand("Exec pfSyncIMSAcStockUDGroup2Select @AcClientSocketID#s, @IsUpdateOnly#s, @LastSyncDate#t")

        cmd.SetParameter("AcClientSocketID", AcClientSocketID, True)
        ' Each table reads its own last sync date through the sync enum, so StockUDGroup2 is
        ' tracked apart from the other groups.
        cmd.SetParameter("LastSyncDate", GetLastSyncDateByType(SmartSyncControl.AcClientSocketSyncIDEnum.StockUDGroup2))

        If IsFreshDownloadAll = True Then
            cmd.SetParameter("IsUpdateOnly", "N", True)
        Else
            cmd.SetParameter("IsUpdateOnly", "Y", True)
        End If
        ' ExecuteDataTable reports its failures into eRscMaster, the same list the per-row loop
        ' adds to later.
        dtServerData = cmd.ExecuteDataTable(eRscMaster)


        pbarMaster.Position = 0
        pbarMaster.Properties.Maximum = dtServerData.Rows.Count

        For Each oRow As DataRow In dtServerData.Rows
            pbarMaster.Position = pbarMaster.Position + 1
            Application.DoEvents()
            Dim stbExec As New System.Text.StringBuilder

            ' This command is used only to build the call text with its parameters filled in. A
            ' second command below runs that text.
            Dim cmdExec As New SmartBranchCommand("Exec pfSyncIMSAcStockUDGroup2AddNewUpdateExists @AcStockUDGroup2ID#s, @AcStockUDGroup2Desc#s, @CreateBy#s, @CreateDate#t, @EditBy#s, @EditDate#t, @Stamp#n, @MatrixUDGroup2StockID#s, @MatrixUDGroup2Barcode#s ")

            With cmdExec
                .SetParameter("AcStockUDGroup2ID", oRow("AcStockUDGroup2ID").ToString, True)
                .SetParameter("AcStockUDGroup2Desc", oRow("AcStockUDGroup2Desc").ToString, True)
                .SetParameter("CreateBy", oRow("CreateBy").ToString, True)
                ' CreateDate is converted outside the Try, so a null one stops the sync instead
                ' of being logged.
                .SetParameter("CreateDate", Convert.ToDateTime(oRow("CreateDate")))
                .SetParameter("EditBy", oRow("EditBy").ToString, True)
                ' A null EditDate is sent as NULL.
                .SetParameter("EditDate", If(IsDBNull(oRow("EditDate")), "", oRow("EditDate")))
                .SetParameter("Stamp", oRow("Stamp").ToString, True)
                .SetParameter("MatrixUDGroup2StockID", oRow("MatrixUDGroup2StockID").ToString, True)
                .SetParameter("MatrixUDGroup2Barcode", oRow("MatrixUDGroup2Barcode").ToString, True)

                stbExec.AppendLine(cmdExec.GenerateScript(cmdExec.SQL))
            End With

            Dim eRscLoop As New SmartAccErrMsgList
            Try
                Dim cmdLoop As New SmartBranchCommand(stbExec.ToString)
                cmdLoop.ExecuteNonQueryCommand(eRscMaster)
            Catch ex As Exception
                ' ex.ToString keeps the exception type, message and stack trace, which then reach
                ' eRscMaster through eRscLoop.Text.
                eRscLoop.Add(ex.ToString)
                eRscMaster.Add(eRscLoop.Text)
            End Try
        Next

    End Sub
End Class
