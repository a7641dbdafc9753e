' Downloads stock master data from the server and writes it into the local branch database, with
' one class per kind of data. Each SynchronizeData runs a server select procedure in full or
' update-only mode and fills dtServerData. It then replays each row as an upsert procedure call
' through SmartBranchCommand, stepping the caller's progress bar and pumping UI messages as it
' goes. The BOM class groups its rows per stock and UOM into transactions that delete the old
' lines first. It also holds a chunked file download, where thread-pool workers write parts into
' one shared stream and the last worker to finish closes it.
Imports SmartIMSSubCompClientSocket.SmartIMSLibrary
Imports System.Threading

Public Class SyncIMSStockBOM
    Inherits SmartSync
    ''User Interface
    Private FMyUI As ics80050SyncSubCompStockBOM
    ''Multithreading download
    Dim FTargetDownloadFileID As String = "StockBOM-" & Guid.NewGuid.ToString ' Example: FB4A81B2-F385-4ee5-ABA5-5C0E33682475
    ''EXE directory
    Dim FTargetDownloadDirectory As String = My.Application.Info.DirectoryPath & "\Download\" 'Example: C:\Folder
    Dim dtStockList As New DataTable

    ''' <summary>
    ''' Set once when the instance is built; SynchronizeData declares a local of the same name, so
    ''' this field is not read there.
    ''' </summary>
    Dim AcCompanyID As String = GetCompanyID()

    ''' <summary>
    ''' The flag picks between a full ("N") and an update-only ("Y") server select in
    ''' SynchronizeData.
    ''' </summary>
    Public Sub New(ByVal DownloadAll As Boolean)
        IsFreshDownloadAll = DownloadAll
    End Sub
    ''' <summary>
    ''' Parses a size text with an optional B, K or M suffix: "64K" gets factor 1024 and loses its
    ''' suffix, giving 64 × 1024 = 65536 bytes. It is evaluated again on every read.
    ''' </summary>
    Public ReadOnly Property ChunkSize() As Integer
        Get
            'Example (-ChunkSize 1024000)
            Dim dwBuff As String = "64K"

            ' Guards the Substring below, which would throw on an empty text.
            If dwBuff.Trim.Length = 0 Then
                Throw New Exception("Chunk size should be specified.")
            End If
            Dim dwFactor As Integer = 1
            If dwBuff.EndsWith("K") Then dwFactor = 1024
            If dwBuff.EndsWith("M") Then dwFactor = 1024 * 1024

            ' Only a trailing B, K or M is stripped; a text with no suffix is parsed as plain
            ' bytes with factor 1.
            Dim dwChar As String = dwBuff.Substring(dwBuff.Length - 1)

            Select Case dwChar
                Case "B", "K", "M"
                    dwBuff = dwBuff.Remove(dwBuff.Length - 1)
                Case Else
            End Select

            ' Integer arithmetic: a non-numeric remainder raises FormatException, and a product
            ' past Integer.MaxValue raises OverflowException under VB's default checks.
            Return Convert.ToInt32(dwBuff) * dwFactor
        End Get
    End Property
    ''' <summary>
    ''' Ceiling division of the file size by ChunkSize: 200000 bytes gives 200000 \ 65536 = 3 with
    ''' remainder 3392, so 4 chunks. Reading it also sets the progress maximum and arms the shared
    ''' AsyncOpsCount countdown, so a second read during a download would reset the counter.
    ''' </summary>
    Public ReadOnly Property ChunkCount() As Integer
        Get
            'Minus (-ChunkCount 3)
            Dim dwBuff As TFileInfo = Me(FTargetDownloadFileID & ".zip")
            ' Nothing means the file is not in the server list or the lookup failed; then there
            ' are no chunks and the counter is left untouched.
            If dwBuff Is Nothing Then
                Return 0
            Else
                Dim dwSize As Integer = dwBuff.Size \ ChunkSize
                If dwBuff.Size Mod ChunkSize <> 0 Then dwSize = dwSize + 1
                FMyUI.pbarMaster.Properties.Maximum = dwSize
                AsyncOpsCount = dwSize
                Return dwSize
            End If
        End Get
    End Property
    ''' <summary>
    ''' Shared by every instance: the lock pairs each seek with its write on the download stream,
    ''' the counter holds the chunks still outstanding, and the event is set when the counter
    ''' reaches zero.
    ''' </summary>
    Private Shared MyLock As New Object
    Private Shared AsyncOpsCount As Integer = 0
    Private Shared AsyncOpsAreDoneEvent As New AutoResetEvent(False)

    ''' <summary>
    ''' Scans the server file list for an exact name match and stops at the first hit; exceptions
    ''' are shown in a message box rather than passed up.
    ''' </summary>
    Private Sub ShowSharedFolderContent(ByVal sFileName As String)
        Try
            Dim dwTFileInfo As TFileInfo
            Dim dwTFileInfoArray As TFileInfo() = SmartConnectionLib.Instance.SmartDynamicSQL.GetFileList()

            For Each dwTFileInfo In dwTFileInfoArray
                If dwTFileInfo.FileName = sFileName Then
                    Dim dwFN As String = dwTFileInfo.FileName
                    Dim dwSize As String = dwTFileInfo.Size.ToString
                    Dim dwTypeName As String = dwTFileInfo.TypeName

                    Dim itm As New ListViewItem(New String() {dwFN, dwSize, dwTypeName})
                    itm.Tag = dwTFileInfo
                    Exit For
                End If
            Next dwTFileInfo
        Catch ex As Exception
            MessageBox.Show("The following exception occured:" & ControlChars.Lf & ControlChars.Lf & ex.Message)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' The default property, so Me(name) calls it. Each access fetches the whole file list from the
    ''' server, which means ChunkCount and StartDownloadFile each make their own round trip. The
    ''' TFileInfo of the first exact match is carried in the item's Tag; on an exception the message
    ''' is shown and Nothing is returned.
    ''' </summary>
    Default Public ReadOnly Property SelectedFile(ByVal sFileName As String) As TFileInfo
        Get
            Dim itm As ListViewItem = Nothing
            Try
                Dim dwTFileInfo As TFileInfo
                Dim dwTFileInfoArray As TFileInfo() = SmartConnectionLib.Instance.SmartDynamicSQL.GetFileList()

                For Each dwTFileInfo In dwTFileInfoArray
                    If dwTFileInfo.FileName = sFileName Then
                        Dim dwFN As String = dwTFileInfo.FileName
                        Dim dwSize As String = dwTFileInfo.Size.ToString
                        Dim dwTypeName As String = dwTFileInfo.TypeName

                        itm = New ListViewItem(New String() {dwFN, dwSize, dwTypeName})
                        itm.Tag = dwTFileInfo
                        Exit For
                    End If
                Next dwTFileInfo
            Catch ex As Exception
                MessageBox.Show("The following exception occured:" & ControlChars.Lf & ControlChars.Lf & ex.Message)
            End Try

            ' Callers treat "not found" and "list call failed" the same way, as no file.
            If itm Is Nothing Then
                Return Nothing
            Else
                Return DirectCast(itm.Tag, TFileInfo)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Matches AddToLog's signature so that Invoke can run it on the UI thread for calls made from
    ''' pool threads.
    ''' </summary>
    Private Delegate Sub AddToLogCallback(ByVal aValue As String, aIsPartJobDone As Boolean, aIsAllJobDone As Boolean)
    ''' <summary>
    ''' Runs on the UI thread. Only a part-done call advances the bar, by one step per finished
    ''' chunk, so failed chunks leave the bar short of its maximum.
    ''' </summary>
    Private Sub AddToLog(ByVal aValue As String, aIsPartJobDone As Boolean, aIsAllJobDone As Boolean)
        If aIsPartJobDone Then FMyUI.pbarMaster.Position += 1

        If aIsAllJobDone Then
        End If
    End Sub
    ''' <summary>
    ''' One thread-pool work item per chunk; the state carries the file name, the 1-based chunk
    ''' number, the chunk size and the shared stream. Each Invoke blocks this worker until the UI
    ''' thread has run AddToLog.
    ''' </summary>
    Private Sub DownloadFilePart(ByVal aState As Object)
        Dim dwState As DownloadThreadState = DirectCast(aState, DownloadThreadState)
        Dim dwPart As RemObjects.SDK.Types.Binary = Nothing
        Dim dwStart As DateTime
        dwStart = DateTime.Now

        Dim dwKeterangan As String = String.Format("{0}: Downloading chunk#{1} has been started...", dwStart.ToString("HH:mm:ss:ffff"), dwState.ChunkNo)
        FMyUI.Invoke(New AddToLogCallback(AddressOf AddToLog), New Object() {dwKeterangan, False, False})

        Try
            ' Fetches just this chunk's bytes from the server by chunk number and size.
            dwPart = SmartConnectionLib.Instance.SmartDynamicSQL.DownloadFilePart(dwState.FileName, dwState.ChunkNo, dwState.ChunkSize)

            ' New Byte(n - 1) gives exactly n bytes, so Read copies the whole part.
            Dim buff As Byte() = New Byte(dwPart.Length - 1) {}
            dwPart.Read(buff, buff.Length)

            ' Position and Write are two steps on one shared stream; without the lock another
            ' worker could move the position between them and put its bytes at the wrong offset.
            SyncLock MyLock
                ' Chunk numbers start at 1, so the offset is size × (number − 1): chunk 3 at 65536
                ' bytes lands at 131072. Chunks may finish in any order and still land in place.
                dwState.FileStream.Position = dwState.ChunkSize * (dwState.ChunkNo - 1)
                dwState.FileStream.Write(buff, 0, buff.Length)
            End SyncLock

            Dim dwFi As DateTime = DateTime.Now
            Dim dwDuration As TimeSpan = dwFi - dwStart
            dwKeterangan = String.Format("{0}: Chunk #{1} was downloaded successfully, download takes {2} ms.", dwFi.ToString("HH:mm:ss:ffff"), dwState.ChunkNo, CLng(dwDuration.TotalMilliseconds).ToString)
            FMyUI.Invoke(New AddToLogCallback(AddressOf AddToLog), New Object() {dwKeterangan, True, False})
        Catch ex As Exception
            ' A failed chunk is reported like the others and still counts down below, so the
            ' last worker closes the stream and no exception ends the process.
            FMyUI.Invoke(New AddToLogCallback(AddressOf AddToLog), New Object() {ex.Message, False, False})
        End Try

        ' Each worker decrements only after its write or failure, and the decrement is atomic, so
        ' just the worker that reaches zero closes the stream, and it does so after every write.
        If Interlocked.Decrement(AsyncOpsCount) > 0 Then
        Else
            ' The event is set before Flush and Close, so a thread waiting on it can resume while
            ' the file is still being flushed.
            AsyncOpsAreDoneEvent.Set()
            dwState.FileStream.Flush()
            dwState.FileStream.Close()

            FMyUI.Invoke(New AddToLogCallback(AddressOf AddToLog), New Object() {"Done.", False, True})
        End If
    End Sub
    ''' <summary>
    ''' Returns as soon as the work items are queued, not when the file is complete; completion
    ''' shows up as the "Done." call on the UI thread. Nothing happens when the server has no such
    ''' file.
    ''' </summary>
    Private Sub StartDownloadFile()
        Dim dwFileInfo As TFileInfo = Me(FTargetDownloadFileID & ".zip")
        If dwFileInfo Is Nothing Then
        Else
            Dim dwFN As String = dwFileInfo.FileName
            Dim dwTargetDir As String = My.Application.Info.DirectoryPath & "\Download"
            If Not IO.Directory.Exists(dwTargetDir) Then IO.Directory.CreateDirectory(dwTargetDir)
            ' FileMode.Create truncates any existing file of that name. From here on the stream
            ' belongs to the workers, and the last one closes it.
            Dim dwFileStream As New IO.FileStream(dwTargetDir & "\" & dwFN, IO.FileMode.Create, IO.FileAccess.Write)

            ' Now that we know how many threads we will need we can set the task pool size 
            ThreadPool.SetMaxThreads(10, 512)

            ' Go forth and spawn
            Dim dwChunkCount As Integer = ChunkCount
            ' With no chunk to queue, no worker would close the stream.
            If dwChunkCount = 0 Then dwFileStream.Close()
            Dim dwThreadState As DownloadThreadState
            ' ChunkCount was read above, which set AsyncOpsCount before any worker was queued; in
            ' the other order, a fast worker could count down from a stale value.
            For cnt As Integer = 1 To dwChunkCount
                ' Every state gets the same stream and chunk size; only the chunk number differs,
                ' running from 1 to the count.
                dwThreadState = New DownloadThreadState(String.Empty, dwFN, dwTargetDir, dwFileStream, ChunkSize, cnt)
                ThreadPool.QueueUserWorkItem(New WaitCallback(AddressOf DownloadFilePart), dwThreadState)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Pulls the BOM lines for this client socket and company, then rebuilds the local lines one
    ''' stock/UOM pair at a time. Errors go into eRscMaster and the run is logged at start and end.
    ''' </summary>
    Public Sub SynchronizeData(ByVal pbarMaster As DevExpress.XtraEditors.ProgressBarControl, ByRef eRscMaster As SmartAccErrMsgList)
        Dim AcCompanyID As String = GetCompanyID()

        Dim lvCmd As New SmartCommand("Exec pfSyncSubCompAcStockBOMSelect @AcClientSocketID#s, @AcCompanyID#s, @IsUpdateOnly#s")
        lvCmd.SetParameter("AcClientSocketID", AcClientSocketID, True)
        lvCmd.SetParameter("AcCompanyID", AcCompanyID, True)
        ' The flag is cleared straight after choosing "N" or "Y", so the check below is always
        ' false and its Else body runs in both modes; later calls on the same instance send "Y".
        If IsFreshDownloadAll Then
            lvCmd.SetParameter("IsUpdateOnly", "N", True)
        Else
            lvCmd.SetParameter("IsUpdateOnly", "Y", True)
        End If
        IsFreshDownloadAll = False

        If IsFreshDownloadAll Then
        Else
            Try
                ' dtServerData is inherited from SmartSync.
                dtServerData = lvCmd.ExecuteDataTable(eRscMaster)
                pbarMaster.Position = 0
                pbarMaster.Properties.Maximum = dtServerData.Rows.Count
                SmartFileLogger.Instance.WriteToLog("Start (" & dtServerData.Rows.Count.ToString & " records)", "Stock BOM Download")

                ' Writes happen only when the list is empty. Because the caller passes the list
                ' in, an error it already held from earlier work also skips this step.
                If eRscMaster.Count = 0 And dtServerData.Rows.Count > 0 Then
                    Using dvStockID As New DataView(dtServerData)
                        ' Distinct stock/UOM pairs: server lines A/PCS ×3 and B/BOX ×2 give two
                        ' batches, the first with one delete and three upserts.
                        Dim dtStockID As DataTable = dvStockID.ToTable(True, "AcStockID", "AcStockUOMID")
                        For Each drStockID As DataRow In dtStockID.Rows
                            Dim AllSQL As New Text.StringBuilder
                            AllSQL.AppendLine("SET NOCOUNT ON")
                            ' With XACT_ABORT on, a runtime error rolls back the whole batch, so a
                            ' stock either gets all its new lines or keeps its old ones.
                            AllSQL.AppendLine("SET XACT_ABORT ON")
                            AllSQL.AppendLine("BEGIN TRAN")

                            ' Deleting first means lines dropped on the server also vanish
                            ' locally. The delete uses the branch connection's company ID, not the
                            ' one sent to the server.
                            Dim scDel As SmartBranchCommand = New SmartBranchCommand("Delete AcStockBOM Where AcCompanyID=@AcCompanyID#s And AcStockID=@AcStockID#s And AcStockUOMID=@AcStockUOMID#s")
                            scDel.SetParameter("AcCompanyID", SmartClientEmbeddedDB.Instance.BranchConnection.AcCompanyID, True)
                            scDel.SetParameter("AcStockID", drStockID.Item("AcStockID").ToString, True)
                            scDel.SetParameter("AcStockUOMID", drStockID.Item("AcStockUOMID").ToString, True)
                            AllSQL.AppendLine(scDel.GenerateScript(scDel.SQL))

                            'Filter master & take the detail
                            Dim scFilter As New SmartBranchCommand("AcStockID=@AcStockID#s And AcStockUOMID=@AcStockUOMID#s")
                            scFilter.SetParameter("AcStockID", drStockID.Item("AcStockID").ToString, True)
                            scFilter.SetParameter("AcStockUOMID", drStockID.Item("AcStockUOMID").ToString, True)
                            ' The filter text is produced by the same GenerateScript as the SQL,
                            ' so the values are substituted as literals into a DataTable.Select
                            ' expression that returns this pair's lines.
                            For Each drTmp As DataRow In dtServerData.Select(scFilter.GenerateScript(scFilter.SQL))
                                ' Counts individual lines. Every server row belongs to one pair,
                                ' so on success the bar reaches the row count set as Maximum.
                                pbarMaster.Position += 1
                                ' Keeps the UI repainting during the loop, but it can also run
                                ' other queued UI event handlers mid-loop.
                                Application.DoEvents()

                                Dim sc1 As New SmartBranchCommand("Exec pfSyncSubCompAcStockBOMAddNewUpdateExists @AcStockBOMID#s,@AcCompanyID#s,@AcStockID#s,@AcStockUOMID#s,@BOMAcStockID#s,@BOMAcStockUOMID#s,@BOMQuantity#s,@CreateBy#s,@CreateDate#t,@EditBy#s,@EditDate#t,@Stamp#s")
                                sc1.SetParameter("AcStockBOMID", drTmp.Item("AcStockBOMID").ToString, True)
                                sc1.SetParameter("AcCompanyID", SmartClientEmbeddedDB.Instance.BranchConnection.AcCompanyID, True)
                                sc1.SetParameter("AcStockID", drTmp.Item("AcStockID").ToString, True)
                                sc1.SetParameter("AcStockUOMID", drTmp.Item("AcStockUOMID").ToString, True)
                                sc1.SetParameter("BOMAcStockID", drTmp.Item("BOMAcStockID").ToString, True)
                                sc1.SetParameter("BOMAcStockUOMID", drTmp.Item("BOMAcStockUOMID").ToString, True)
                                sc1.SetParameter("BOMQuantity", drTmp.Item("BOMQuantity").ToString, True)
                                sc1.SetParameter("CreateBy", drTmp.Item("CreateBy").ToString, True)
                                sc1.SetParameter("CreateDate", drTmp.Item("CreateDate").ToString, True)
                                sc1.SetParameter("EditBy", drTmp.Item("EditBy").ToString, True)
                                sc1.SetParameter("EditDate", drTmp.Item("EditDate").ToString, True)
                                sc1.SetParameter("Stamp", drTmp.Item("Stamp").ToString, True)
                                AllSQL.AppendLine(sc1.GenerateScript(sc1.SQL))
                            Next drTmp

                            AllSQL.AppendLine("COMMIT")
                            ' The whole per-stock script goes to the branch database in one
                            ' command, so there is one round trip per stock.
                            Dim ls As SmartBranchCommand = New SmartBranchCommand(AllSQL.ToString)
                            ls.ExecuteNonQueryCommand(eRscMaster)
                        Next drStockID
                    End Using
                End If
            Catch ex As Exception
                ' An exception ends the loop over the remaining stocks; batches already committed
                ' stay in place.
                eRscMaster.Add(ex.ToString)
            End Try
        End If

        ' Forced to full even when nothing was applied or an error occurred.
        pbarMaster.Position = pbarMaster.Properties.Maximum
        If eRscMaster.Count > 0 Then
            SmartFileLogger.Instance.WriteToLog("End" & vbCrLf & eRscMaster.Text, "Stock BOM Download")
        Else
            SmartFileLogger.Instance.WriteToLog("End", "Stock BOM Download")
        End If
    End Sub
End Class
''' <summary>
''' Brand sync: each server row becomes its own upsert call, with no batching or transaction across
''' rows.
''' </summary>
Public Class SyncIMSStockBrand
    Inherits SmartSync

    Public Sub New(ByVal DownloadAll As Boolean)
        IsFreshDownloadAll = DownloadAll
    End Sub
    ''' <summary>
    ''' Selects brands changed since the last stock-brand sync date (or all of them in full mode)
    ''' and upserts them one by one, stepping the progress bar per row.
    ''' </summary>
    Public Sub SynchronizeData(ByVal pbarMaster As DevExpress.XtraEditors.ProgressBarControl, ByRef eRscMaster As SmartAccErrMsgList)
        Dim lvCmd As New SmartCommand("Exec pfSyncIMSAcStockBrandSelect @AcClientSocketID#s, @IsUpdateOnly#s, @LastSyncDate#t")
        lvCmd.SetParameter("AcClientSocketID", AcClientSocketID, True)
        ' The last sync date is looked up for the StockBrand type, so each master type keeps its
        ' own high-water mark.
        lvCmd.SetParameter("LastSyncDate", GetLastSyncDateByType(SmartSyncControl.AcClientSocketSyncIDEnum.StockBrand))
        If IsFreshDownloadAll Then
            lvCmd.SetParameter("IsUpdateOnly", "N", True)
        Else
            lvCmd.SetParameter("IsUpdateOnly", "Y", True)
        End If
        dtServerData = lvCmd.ExecuteDataTable(eRscMaster)

        pbarMaster.Position = 0
        pbarMaster.Properties.Maximum = dtServerData.Rows.Count
        For Each dr As DataRow In dtServerData.Rows
            pbarMaster.Position += 1
            Application.DoEvents()

            ' A new builder for each row, so each execute holds exactly one call and one row's
            ' failure does not undo the others.
            Dim sbINSERT As New Text.StringBuilder
            Dim sc As New SmartBranchCommand("Exec pfSyncIMSAcStockBrandAddNewUpdateExists @AcStockBrandID#s, @AcStockBrandDesc#s, @CreateBy#s, @CreateDate#t, @EditBy#s, @EditDate#t, @Stamp#n, @MatrixBrandStockID#s, @MatrixBrandBarcode#s ")
            With sc
                .SetParameter("AcStockBrandID", dr.Item("AcStockBrandID").ToString, True)
                .SetParameter("AcStockBrandDesc", dr.Item("AcStockBrandDesc").ToString, True)
                .SetParameter("CreateBy", dr.Item("CreateBy").ToString, True)
                ' A null EditDate is sent as NULL. CreateDate is converted outside the Try, so a
                ' null one stops the remaining rows.
                .SetParameter("CreateDate", Convert.ToDateTime(dr.Item("CreateDate")))
                .SetParameter("EditBy", dr.Item("EditBy").ToString, True)
                .SetParameter("EditDate", If(IsDBNull(dr.Item("EditDate")), "", dr.Item("EditDate")))
                .SetParameter("Stamp", dr.Item("Stamp").ToString, True)
                ' IMS TypeCode 1303011669
                .SetParameter("MatrixBrandStockID", dr.Item("MatrixBrandStockID").ToString, True)
                .SetParameter("MatrixBrandBarcode", dr.Item("MatrixBrandBarcode").ToString, True)
                sbINSERT.AppendLine(sc.GenerateScript(sc.SQL))

                ' An execute exception is wrapped in a local list, its text is added to
                ' eRscMaster, and the loop moves on to the next row.
                Dim LocErrMsgList As New SmartAccErrMsgList
                Try
                    Dim ls As SmartBranchCommand = New SmartBranchCommand(sbINSERT.ToString)
                    ls.ExecuteNonQueryCommand(eRscMaster)
                Catch ex As Exception
                    LocErrMsgList.Add(ex.ToString)
                    eRscMaster.Add(LocErrMsgList.Text)
                End Try
            End With
        Next dr

    End Sub
End Class
''' <summary>
''' Category sync: one upsert per server row, in the same way as the brand sync.
''' </summary>
Public Class SyncIMSStockCategory
    Inherits SmartSync

    Public Sub New(ByVal DownloadAll As Boolean)
        IsFreshDownloadAll = DownloadAll
    End Sub
    ''' <summary>
    ''' The flow is the same as SyncIMSStockBrand.SynchronizeData, for categories and their matrix
    ''' stock ID and barcode.
    ''' </summary>
    Public Sub SynchronizeData(ByVal pbarMaster As DevExpress.XtraEditors.ProgressBarControl, ByRef eRscMaster As SmartAccErrMsgList)
        Dim lvCmd As New SmartCommand("Exec pfSyncIMSAcStockCategorySelect @AcClientSocketID#s, @IsUpdateOnly#s, @LastSyncDate#t")
        lvCmd.SetParameter("AcClientSocketID", AcClientSocketID, True)
        ' Uses the StockCategory sync date, kept separate from the other types.
        lvCmd.SetParameter("LastSyncDate", GetLastSyncDateByType(SmartSyncControl.AcClientSocketSyncIDEnum.StockCategory))
        If IsFreshDownloadAll Then
            lvCmd.SetParameter("IsUpdateOnly", "N", True)
        Else
            lvCmd.SetParameter("IsUpdateOnly", "Y", True)
        End If
        dtServerData = lvCmd.ExecuteDataTable(eRscMaster)

        pbarMaster.Position = 0
        pbarMaster.Properties.Maximum = dtServerData.Rows.Count
        For Each dr As DataRow In dtServerData.Rows
            pbarMaster.Position += 1
            Application.DoEvents()

            ' One call per builder, so each category row is written and can fail on its own.
            Dim sbINSERT As New Text.StringBuilder
            Dim sc As New SmartBranchCommand("Exec pfSyncIMSAcStockCategoryAddNewUpdateExists @AcStockCategoryID#s, @AcStockCategoryDesc#s, @CreateBy#s, @CreateDate#t, @EditBy#s, @EditDate#t, @Stamp#n, @MatrixCategoryStockID#s, @MatrixCategoryBarcode#s ")
            With sc
                .SetParameter("AcStockCategoryID", dr.Item("AcStockCategoryID").ToString, True)
                .SetParameter("AcStockCategoryDesc", dr.Item("AcStockCategoryDesc").ToString, True)
                .SetParameter("CreateBy", dr.Item("CreateBy").ToString, True)
                ' A null EditDate is sent as NULL. CreateDate is converted outside the Try, so a
                ' null one stops the remaining rows.
                .SetParameter("CreateDate", Convert.ToDateTime(dr.Item("CreateDate")))
                .SetParameter("EditBy", dr.Item("EditBy").ToString, True)
                .SetParameter("EditDate", If(IsDBNull(dr.Item("EditDate")), "", dr.Item("EditDate")))
                .SetParameter("Stamp", dr.Item("Stamp").ToString, True)
                ' IMS TypeCode 1303011930
                .SetParameter("MatrixCategoryStockID", dr.Item("MatrixCategoryStockID").ToString, True)
                .SetParameter("MatrixCategoryBarcode", dr.Item("MatrixCategoryBarcode").ToString, True)
                sbINSERT.AppendLine(sc.GenerateScript(sc.SQL))

                ' Exceptions are recorded and the loop goes on with the next category.
                Dim LocErrMsgList As New SmartAccErrMsgList
                Try
                    Dim ls As SmartBranchCommand = New SmartBranchCommand(sbINSERT.ToString)
                    ls.ExecuteNonQueryCommand(eRscMaster)
                Catch ex As Exception
                    LocErrMsgList.Add(ex.ToString)
                    eRscMaster.Add(LocErrMsgList.Text)
                End Try
            End With
        Next dr

    End Sub
End Class
''' <summary>
''' Color sync: one upsert per server row, in the same way as the brand sync.
''' </summary>
Public Class SyncIMSStockColor
    Inherits SmartSync

    Public Sub New(ByVal DownloadAll As Boolean)
        IsFreshDownloadAll = DownloadAll
    End Sub
    ''' <summary>
    ''' The flow is the same as the brand and category syncs, for colors and their matrix stock ID
    ''' and barcode.
    ''' </summary>
    Public Sub SynchronizeData(ByVal pbarMaster As DevExpress.XtraEditors.ProgressBarControl, ByRef eRscMaster As SmartAccErrMsgList)
        Dim lvCmd As New SmartCommand("Exec pfSyncIMSAcStockColorSelect @AcClientSocketID#s, @IsUpdateOnly#s, @LastSyncDate#t")
        lvCmd.SetParameter("AcClientSocketID", AcClientSocketID, True)
        ' Uses the StockColor sync date, kept separate from the other types.
        lvCmd.SetParameter("LastSyncDate", GetLastSyncDateByType(SmartSyncControl.AcClientSocketSyncIDEnum.StockColor))
        If IsFreshDownloadAll Then
            lvCmd.SetParameter("IsUpdateOnly", "N", True)
        Else
            lvCmd.SetParameter("IsUpdateOnly", "Y", True)
        End If
        dtServerData = lvCmd.ExecuteDataTable(eRscMaster)

        pbarMaster.Position = 0
        pbarMaster.Properties.Maximum = dtServerData.Rows.Count
        For Each dr As DataRow In dtServerData.Rows
            pbarMaster.Position += 1
            Application.DoEvents()

            ' One call per builder, so each color row is written and can fail on its own.
            Dim sbINSERT As New Text.StringBuilder
            Dim sc As New SmartBranchCommand("Exec pfSyncIMSAcStockColorAddNewUpdateExists @AcStockColorID#s, @AcStockColorDesc#s, @CreateBy#s, @CreateDate#t, @EditBy#s, @EditDate#t, @Stamp#n, @MatrixColorStockID#s, @MatrixColorBarcode#s ")
            With sc
                .SetParameter("AcStockColorID", dr.Item("AcStockColorID").ToString, True)
                .SetParameter("AcStockColorDesc", dr.Item("AcStockColorDesc").ToString, True)
                .SetParameter("CreateBy", dr.Item("CreateBy").ToString, True)
                ' A null EditDate is sent as NULL. CreateDate is converted outside the Try, so a
                ' null one stops the remaining rows.
                .SetParameter("CreateDate", Convert.ToDateTime(dr.Item("CreateDate")))
                .SetParameter("EditBy", dr.Item("EditBy").ToString, True)
                .SetParameter("EditDate", If(IsDBNull(dr.Item("EditDate")), "", dr.Item("EditDate")))
                .SetParameter("Stamp", dr.Item("Stamp").ToString, True)
                ' IMS TypeCode 1303011958
                .SetParameter("MatrixColorStockID", dr.Item("MatrixColorStockID").ToString, True)
                .SetParameter("MatrixColorBarcode", dr.Item("MatrixColorBarcode").ToString, True)
                sbINSERT.AppendLine(sc.GenerateScript(sc.SQL))

                ' Exceptions are recorded and the loop goes on with the next color.
                Dim LocErrMsgList As New SmartAccErrMsgList
                Try
                    Dim ls As SmartBranchCommand = New SmartBranchCommand(sbINSERT.ToString)
                    ls.ExecuteNonQueryCommand(eRscMaster)
                Catch ex As Exception
                    LocErrMsgList.Add(ex.ToString)
                    eRscMaster.Add(LocErrMsgList.Text)
                End Try
            End With
        Next dr

    End Sub
End Class
