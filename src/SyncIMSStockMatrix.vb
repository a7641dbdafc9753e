' Copies stock matrix data from the server into the branch database, and can also fetch a server
' zip file in fixed-size chunks. SynchronizeData runs on the calling thread. It reads the changed
' or all matrix masters from a server procedure and replays every stock matrix format row. Then,
' for each master, it builds one transactional script that upserts the master and replaces its
' detail, color and size rows. The chunked download runs separately: StartDownloadFile opens the
' target file, ChunkCount sets the shared outstanding-chunk counter, and each thread-pool worker
' in DownloadFilePart writes its chunk at its own offset under a shared lock and reports to the
' form through Invoke. The worker that brings the counter to zero flushes and closes the file and
' signals the shared event.
Imports System.Threading
Imports System.Net.Sockets
Imports System.IO
Imports SmartAccLibrary
Imports SmartIMSSubCompClientSocket.SmartIMSLibrary
Imports DevExpress.XtraEditors

''' <summary>
''' IsFreshDownloadAll, AcClientSocketID and dtServerData are not declared in this class; the code
''' reads and writes them as members reached through SmartSync.
''' </summary>
Public Class SyncIMSStockMatrix
    Inherits SmartSync
    ''' <summary>
    ''' A new GUID is drawn for each instance, so this instance's download only ever looks on the
    ''' server for a file named "StockMatrix-&lt;guid&gt;.zip".
    ''' </summary>
    Private FTargetDownloadFileID As String = "StockMatrix-" + System.Guid.NewGuid().ToString()
    Private FTargetDownloadDirectory As String = My.Application.Info.DirectoryPath + "\Download\"
    ''' <summary>
    ''' This form supplies pbarMaster, which counts finished chunks, and the Invoke used to run
    ''' AddToLog on its thread from the pool workers.
    ''' </summary>
    Private FMyUI As ics80050SyncSubCompStockBOM
    ''' <summary>
    ''' The lock is Shared, so every instance serialises on it. It keeps the seek and the write of
    ''' one chunk together on the shared stream.
    ''' </summary>
    Private Shared MyLock As Object = New Object()
    ''' <summary>
    ''' This is the number of chunks still outstanding. ChunkCount sets it and each worker
    ''' decrements it once. It is Shared, so all instances use the same count.
    ''' </summary>
    Private Shared AsyncOpsCount As Integer = 0
    ''' <summary>
    ''' This event is Shared and starts unsignalled. The worker that finishes the count sets it.
    ''' </summary>
    Private Shared AsyncOpsAreDoneEvent As AutoResetEvent = New AutoResetEvent(False)
    Private dtStockList As DataTable = New DataTable
    ''' <summary>
    ''' This is filled once per instance when the object is built. SynchronizeData declares its own
    ''' local of the same name and uses that one instead.
    ''' </summary>
    Dim AcCompanyID As String = GetCompanyID()

    ''' <summary>
    ''' The flag chooses whether SynchronizeData asks the server for all masters ("N" for
    ''' IsUpdateOnly) or only updated ones ("Y").
    ''' </summary>
    Public Sub New(DownloadAll As Boolean)
        IsFreshDownloadAll = DownloadAll
    End Sub

    ''' <summary>
    ''' The size string is parsed as a number with an optional unit suffix. A K suffix multiplies by
    ''' 1024 and an M suffix by 1048576. A trailing B is stripped and left at a multiplier of 1, and
    ''' a string with no suffix is taken as plain bytes. For "64K", the multiplier becomes 1024, the
    ''' K is removed to leave "64", and the result is 64 × 1024 = 65536 bytes.
    ''' </summary>
    Public ReadOnly Property ChunkSize() As Integer
        Get
            Dim value As String = "64K"

            ' An empty string is refused before its last character is examined by Substring below.
            If value.Trim().Length = 0 Then Throw New Exception("Chunk size should be specified.")

            Dim unitMultiplier As Integer = 1

            If value.EndsWith("K") Then unitMultiplier = 1024
            If value.EndsWith("M") Then unitMultiplier = 1048576

            ' Only one final character is stripped. A value such as "64KB" would leave "64K" for
            ' Convert.ToInt32, which throws a FormatException.
            Dim unit As String = value.Substring(value.Length - 1)
            If unit = "B" OrElse unit = "K" OrElse unit = "M" Then value = value.Remove(value.Length - 1)
            Return System.Convert.ToInt32(value) * unitMultiplier
        End Get
    End Property

    ''' <summary>
    ''' The chunk count is the ceiling of file size divided by ChunkSize. For a 150000-byte file,
    ''' 150000 \ 65536 = 2 with 18928 bytes left over, so the result is 3. When the file is missing
    ''' from the server, the result is 0 and nothing else is touched.
    ''' </summary>
    Public ReadOnly Property ChunkCount() As Integer
        Get
            ' This goes through the default SelectedFile property, so each read fetches the
            ' server's whole file list again.
            Dim targetFile As TFileInfo = Me(FTargetDownloadFileID + ".zip")
            If targetFile Is Nothing Then
                Return 0
            End If
            Dim chunkCountValue As Integer = targetFile.Size \ ChunkSize
            If targetFile.Size Mod ChunkSize <> 0 Then
                chunkCountValue += 1
            End If
            ' The getter also sizes the progress bar and resets the Shared outstanding-chunk
            ' counter. A second read while workers are still running would reset the count they
            ' are decrementing.
            FMyUI.pbarMaster.Properties.Maximum = chunkCountValue
            AsyncOpsCount = chunkCountValue
            Return chunkCountValue
        End Get
    End Property

    ''' <summary>
    ''' Searches the server's shared file list for the first entry whose name equals sFileName and
    ''' stops there. Any failure, including the list call itself, is shown in a message box and the
    ''' method returns normally.
    ''' </summary>
    Private Sub ShowSharedFolderContent(ByVal sFileName As String)
        Try

            Dim sharedfiles As TFileInfo()
            sharedfiles = SmartConnectionLib.Instance().SmartDynamicSQL.GetFileList()
            Dim fi As TFileInfo
            For Each fi In sharedfiles
                If fi.FileName = sFileName Then
                    Dim FileName As String = fi.FileName
                    Dim SSize As String = fi.Size.ToString()
                    Dim Type As String = fi.TypeName
                    Dim fileItem As ListViewItem = New ListViewItem(New String() {FileName, SSize, Type})
                    fileItem.Tag = fi
                    Exit For
                End If
            Next
        Catch ex As Exception
            ' The exception is not rethrown, so callers cannot tell a failed lookup from a name
            ' that was not found.
            MessageBox.Show("The following exception occured:" & vbLf & vbLf + ex.Message)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Because this is the Default property, Me("name") returns the server's TFileInfo for that
    ''' exact file name. It returns Nothing when no entry matches or when fetching the list fails,
    ''' after a message box has been shown. The ListViewItem only carries the match in its Tag until
    ''' it is returned.
    ''' </summary>
    Default Public ReadOnly Property SelectedFile(ByVal sFileName As String) As TFileInfo
        Get
            Dim item As ListViewItem = Nothing

            Try
                Dim sharedfiles As TFileInfo()
                sharedfiles = SmartConnectionLib.Instance().SmartDynamicSQL.GetFileList()
                Dim fi As TFileInfo
                For Each fi In sharedfiles
                    If fi.FileName = sFileName Then
                        Dim FileName As String = fi.FileName
                        Dim SSize As String = fi.Size.ToString()
                        Dim Type As String = fi.TypeName
                        item = New ListViewItem(New String() {FileName, SSize, Type})
                        item.Tag = fi
                        Exit For
                    End If
                Next
            Catch ex As Exception
                MessageBox.Show("The following exception occured:" & vbLf & vbLf + ex.Message)
            End Try
            ' Item stays Nothing both when the loop finds no match and when the Catch above ran,
            ' so both cases return Nothing.
            If item Is Nothing Then
                Return Nothing
            End If
            Return DirectCast(item.Tag, TFileInfo)
        End Get
    End Property


    ''' <summary>
    ''' This always runs on the form's thread, because the workers call it through FMyUI.Invoke, so
    ''' it may touch pbarMaster directly. Only a call with aIsPartJobDone set moves the bar, by one
    ''' step per finished chunk. The bar's maximum was set to the chunk count by ChunkCount.
    ''' </summary>
    Private Sub AddToLog(aValue As String, aIsPartJobDone As Boolean, aIsAllJobDone As Boolean)
        If aIsPartJobDone Then
            FMyUI.pbarMaster.Position += 1
        End If
        If aIsAllJobDone Then
        End If
    End Sub
    ''' <summary>
    ''' The signature matches AddToLog so that a worker thread can hand the call and its three
    ''' arguments to the form's Invoke.
    ''' </summary>
    Private Delegate Sub AddToLogCallback(aValue As String, aIsPartJobDone As Boolean, aIsAllJobDone As Boolean)

    ''' <summary>
    ''' This runs on a thread-pool thread, one call per chunk, and takes Object because WaitCallback
    ''' requires it. It fetches the chunk from the server, copies it into a byte array, and writes
    ''' it into the shared stream at its offset. It then decrements the shared counter whether or
    ''' not the download succeeded.
    ''' </summary>
    Private Sub DownloadFilePart(ByVal aState As [Object])
        Dim state As DownloadThreadState = DirectCast(aState, DownloadThreadState)
        Dim data As Byte()
        Dim ChunkStream As RemObjects.SDK.Types.Binary = Nothing
        ' The start time is kept only to report how long the chunk took in the log message.
        Dim StartTime As DateTime = DateTime.Now
        Dim EndTime As DateTime
        Dim TimeDiff As TimeSpan
        Dim DebugString As String = String.Format("{0}: Downloading chunk#{1} has been started...", StartTime.ToString("HH:mm:ss:ffff"), state.ChunkNo)
        ' The start message is not a part-done call, so the progress bar does not move for it.
        FMyUI.Invoke(New AddToLogCallback(AddressOf AddToLog), DebugString, False, False)
        Try
            ChunkStream = SmartConnectionLib.Instance().SmartDynamicSQL.DownloadFilePart(state.FileName, state.ChunkNo, state.ChunkSize)
            ' An upper bound of Length - 1 gives an array of exactly Length bytes. A zero-length
            ' chunk gives an empty array and writes nothing.
            data = New Byte(CInt(ChunkStream.Length - 1)) {}
            ChunkStream.Read(data, data.Length)
            ' Setting Position and then writing must happen as one step. Another worker moving the
            ' position in between would make this chunk land at the wrong offset.
            SyncLock MyLock
                ' Chunks are numbered from 1, so the offset is ChunkSize × (ChunkNo − 1). With
                ' 65536-byte chunks, chunk 3 starts at 131072. Chunks finish in any order, and
                ' writing past the current end makes the FileStream grow the file up to that
                ' point.
                state.FileStream.Position = state.ChunkSize * (state.ChunkNo - 1)
                state.FileStream.Write(data, 0, data.Length)
            End SyncLock

            EndTime = DateTime.Now
            TimeDiff = EndTime - StartTime
            DebugString = String.Format("{0}: Chunk #{1} was downloaded successfully, download takes {2} ms.", EndTime.ToString("HH:mm:ss:ffff"), state.ChunkNo, CLng(TimeDiff.TotalMilliseconds).ToString())
            ' Passing True for the part-done flag advances the progress bar by one.
            FMyUI.Invoke(New AddToLogCallback(AddressOf AddToLog), DebugString, True, False)
        Catch ex As Exception
            ' A failed chunk is reported like the others and still counts down below, so the
            ' last worker closes the stream and no exception ends the process.
            FMyUI.Invoke(New AddToLogCallback(AddressOf AddToLog), ex.Message, False, False)
        End Try
        ' Interlocked.Decrement makes the countdown atomic across workers, so exactly one worker
        ' sees the value reach zero and takes the closing path.
        If Interlocked.Decrement(AsyncOpsCount) <= 0 Then
            ' The event is set before the file is flushed and closed.
            AsyncOpsAreDoneEvent.[Set]()
            state.FileStream.Flush()
            state.FileStream.Close()
            FMyUI.Invoke(New AddToLogCallback(AddressOf AddToLog), "Done.", False, True)
        End If

    End Sub
    ''' <summary>
    ''' This queues one thread-pool work item per chunk of the server zip and returns without
    ''' waiting for them. The workers own the stream from here on, and the last one closes it;
    ''' with no chunk it is closed here.
    ''' Nothing happens when the file is not on the server.
    ''' </summary>
    Private Sub StartDownloadFile()
        ' The lookup fetches the server file list and matches this instance's GUID-based zip name.
        Dim fi As TFileInfo = Me(FTargetDownloadFileID + ".zip")

        ' When the file is not on the server, no local file or folder is created.
        If fi Is Nothing Then
            Return
        End If

        Dim fileName As String = fi.FileName
        ' The file is saved under the application's own directory, in a Download folder that is
        ' created on first use.
        Dim targetDir As String = My.Application.Info.DirectoryPath & "\Download"
        If Not Directory.Exists(targetDir) Then
            Directory.CreateDirectory(targetDir)
        End If

        ' FileMode.Create truncates any earlier file of the same name, so stale bytes cannot
        ' survive past the new chunks.
        Dim fileStream As New FileStream(targetDir & "\" & fileName, FileMode.Create, FileAccess.Write)
        ' This limit applies to the whole process's thread pool, so it caps concurrent chunk
        ' downloads and also affects any other pool work in the process.
        ThreadPool.SetMaxThreads(10, 512)

        ' This read sets AsyncOpsCount and must come before any work item is queued. Otherwise a
        ' fast worker could decrement a counter that has not yet been set.
        Dim chunkCountValue As Integer = ChunkCount()
        ' With no chunk to queue, no worker would close the stream.
        If chunkCountValue = 0 Then fileStream.Close()
        ' The loop counts from 1 to match the 1-based offset formula in DownloadFilePart. Every
        ' chunk's state shares the same fileStream.
        Dim i As Integer = 1
        While i <= chunkCountValue
            Dim state As New DownloadThreadState(String.Empty, fileName, targetDir, fileStream, ChunkSize, i)
            ThreadPool.QueueUserWorkItem(New WaitCallback(AddressOf DownloadFilePart), state)
            i += 1
        End While


    End Sub


    ''' <summary>
    ''' This runs synchronously on the caller's thread and drives pbarMaster directly. Errors are
    ''' gathered in eRscMaster rather than thrown out of the main work, and the caller reads the
    ''' collected errors from that list. Format rows are copied first. Masters are copied only if no
    ''' error has been recorded by that point, and each one is sent to the branch as its own
    ''' transaction.
    ''' </summary>
    Public Sub SynchronizeData(pbarMaster As ProgressBarControl, ByRef eRscMaster As SmartAccErrMsgList)
        ' This local shadows the field of the same name and is refreshed from GetCompanyID on
        ' every call. It is used only to filter the server query.
        Dim AcCompanyID As String
        Dim sCommand As SmartCommand
        AcCompanyID = GetCompanyID()
        sCommand = New SmartCommand("Exec pfSyncSubCompAcStockMatrixMSelect @AcClientSocketID#s, @AcCompanyID#s, @IsUpdateOnly#s")
        sCommand.SetParameter("AcClientSocketID", AcClientSocketID, True)
        sCommand.SetParameter("AcCompanyID", AcCompanyID, True)
        ' A fresh download asks the server for every master ("N"); otherwise only updated ones are
        ' requested ("Y").
        If IsFreshDownloadAll = True Then
            sCommand.SetParameter("IsUpdateOnly", "N", True)
        Else
            sCommand.SetParameter("IsUpdateOnly", "Y", True)
        End If
        IsFreshDownloadAll = False
        If IsFreshDownloadAll = True Then
        Else
            Try
                ' One row comes back per master, and the bar's maximum is set to that row count,
                ' so it advances once per master below.
                dtServerData = sCommand.ExecuteDataTable(eRscMaster)
                pbarMaster.Position = 0
                pbarMaster.Properties.Maximum = dtServerData.Rows.Count
                ' The log entry records the row count, for example "Start (120 records)".
                SmartFileLogger.Instance().WriteToLog("Start (" & dtServerData.Rows.Count.ToString & " records)", "Stock Matrix Download")
                Dim sCommandFormat As SmartCommand
                ' The whole format table is read with no filter, so it is copied in full on every
                ' run whatever the update-only flag says.
                sCommandFormat = New SmartCommand("SELECT * FROM AcStockMatrixFormat")
                Dim dtStockFormat As DataTable = sCommandFormat.ExecuteDataTable(eRscMaster)
                If dtStockFormat.Rows.Count > 0 Then
                    For Each drStockFormat As DataRow In dtStockFormat.Rows
                        Dim sbBranchFormat As SmartBranchCommand
                        ' Each format row is upserted on the branch as a separate command that
                        ' runs immediately. These commands are not part of the per-master scripts.
                        sbBranchFormat = New SmartBranchCommand("Exec pfSyncSubCompAcStockMatrixFormatAddNewUpdateExists @AcStockMatrixFormatID#s, @AcStockMatrixFormatDesc#s, @StockMatrixType#s, @BarcodeMatrixType#s, @StockPattern#s, @BarcodePattern#s, @StockDescription1Pattern#s, @CreateBy#s, @CreateDate#t, @EditBy#s, @EditDate#t, @Stamp#n")
                        sbBranchFormat.SetParameter("AcStockMatrixFormatID", drStockFormat.Item("AcStockMatrixFormatID").ToString, True)
                        sbBranchFormat.SetParameter("AcStockMatrixFormatDesc", drStockFormat.Item("AcStockMatrixFormatDesc").ToString, True)
                        sbBranchFormat.SetParameter("StockMatrixType", drStockFormat.Item("StockMatrixType").ToString, True)
                        sbBranchFormat.SetParameter("BarcodeMatrixType", drStockFormat.Item("BarcodeMatrixType").ToString, True)
                        sbBranchFormat.SetParameter("StockPattern", drStockFormat.Item("StockPattern").ToString, True)
                        sbBranchFormat.SetParameter("BarcodePattern", drStockFormat.Item("BarcodePattern").ToString, True)
                        sbBranchFormat.SetParameter("StockDescription1Pattern", drStockFormat.Item("StockDescription1Pattern").ToString, True)
                        sbBranchFormat.SetParameter("CreateBy", drStockFormat.Item("CreateBy").ToString, True)
                        ' A null or unparseable CreateDate is replaced with the local current
                        ' time, so the branch row still gets a value. EditDate below is handled
                        ' the same way.
                        If Not IsDBNull(drStockFormat.Item("CreateDate")) AndAlso IsDate(drStockFormat.Item("CreateDate")) Then
                            sbBranchFormat.SetParameter("CreateDate", Convert.ToDateTime(drStockFormat.Item("CreateDate")))
                        Else
                            sbBranchFormat.SetParameter("CreateDate", Now())
                        End If
                        sbBranchFormat.SetParameter("EditBy", drStockFormat.Item("EditBy").ToString, True)
                        If Not IsDBNull(drStockFormat.Item("EditDate")) AndAlso IsDate(drStockFormat.Item("EditDate")) Then
                            sbBranchFormat.SetParameter("EditDate", Convert.ToDateTime(drStockFormat.Item("EditDate")))
                        Else
                            sbBranchFormat.SetParameter("EditDate", Now())
                        End If
                        ' Stamp is converted without a null check, so a null value throws and the
                        ' outer Catch ends the run.
                        sbBranchFormat.SetParameter("Stamp", Convert.ToInt32(drStockFormat.Item("Stamp")))
                        sbBranchFormat.ExecuteNonQueryCommand(eRscMaster)
                    Next
                End If
                ' Any error recorded so far, including one from the format step, skips every
                ' master. No masters also means nothing to do.
                If (eRscMaster.Count = 0 And dtServerData.Rows.Count > 0) Then
                    For Each item As DataRow In dtServerData.Rows
                        Dim sbBranchM As SmartBranchCommand
                        Dim sbBranchDDelete As SmartBranchCommand

                        Dim dtServerD As DataTable

                        Dim sbBranchChildDelete As SmartBranchCommand
                        Dim sbBranchDAddNew As SmartBranchCommand

                        Dim dtServerColor As DataTable
                        Dim dtServerSize As DataTable
                        Dim strBuilder As System.Text.StringBuilder
                        Dim sCommandD As SmartCommand

                        ' Each master gets a fresh script. With XACT_ABORT ON, any runtime error
                        ' in the batch rolls back the whole transaction, so a master and its child
                        ' rows are replaced together or not at all.
                        strBuilder = New System.Text.StringBuilder()
                        strBuilder.AppendLine("SET NOCOUNT ON")
                        strBuilder.AppendLine("SET XACT_ABORT ON")
                        strBuilder.AppendLine("BEGIN TRAN")
                        ' The bar advances before the master is processed. DoEvents lets the form
                        ' repaint while this loop holds the calling thread.
                        pbarMaster.Position += 1
                        Application.DoEvents()
                        ' The master upsert procedure receives the server row's values, except for
                        ' the company ID.
                        sbBranchM = New SmartBranchCommand("Exec pfSyncSubCompAcStockMatrixMAddNewUpdateExists @AcStockMatrixMID#s, @DocumentDate#d, @StockArticleNo#s, @AcCompanyID#s, @RefDocumentNo#s, @DocumentRemark#s, @ExtraRemark1#s, @ExtraRemark2#s, @ExtraRemark3#s, @ExtraRemark4#s, @DocumentNote#s, @AcStockMatrixFormatID#s, @AcStockBrandID#s, @AcStockGroupID#s, @AcStockCategoryID#s, @AcStockUDGroup1ID#s, @AcStockUDGroup2ID#s, @AcStockUDGroup3ID#s, @AcStockUOMID#s, @AcStockUOMIDBaseID#s, @StockDescription1#s, @IsStockDescription1IncludeBrand#s, @IsStockDescription1IncludeGroup#s, @IsStockDescription1IncludeCategory#s, @IsStockDescription1IncludeColor#s, @IsStockDescription1IncludeSize#s, @IsStockDescription1IncludeUDGroup1#s, @IsStockDescription1IncludeUDGroup2#s, @IsStockDescription1IncludeUDGroup3#s, @StockDescription2#s, @StockUOMRate#n, @StockCost#n, @StockPrice1#n, @StockPrice2#n, @StockPrice3#n, @StockPrice4#n, @StockPrice5#n, @StockGovernmentTaxRate#n, @AcCostingMethodID#s, @StockIsNotAllowDiscount#s, @StockIsActive#s, @StockIsOpenPrice#s, @StockIsWeightItem#s, @StockIsAutoBOM#s, @StockIsConsignIn#s, @StockNotes#s, @StockISBN#s, @PriceSellAlertLevelMinValue#n, @PriceSellAlertLevelMaxValue#n, @PricePurchaseAlertLevelMinValue#n, @PricePurchaseAlertLevelMaxValue#n, @QuantityAlertLevelOnSell#n, @QuantityAlertLevelOnPurchase#n, @QuantityMinimumLevel#n, @QuantityMaximumLevel#n, @QuantityReorderLevel#n, @QuantityReoderDefaultValue#n, @QuantityNormalLevel#n, @IsEnablePriceSellAlertLevelMin#s, @IsEnablePriceSellAlertLevelMax#s, @IsEnablePricePurchaseAlertLevelMin#s, @IsEnablePricePurchaseAlertLevelMax#s, @IsEnableQuantityAlertLevelOnSell#s, @IsEnableQuantityAlertLevelOnPurchase#s, @MatrixBrandStockID#s, @MatrixBrandBarcode#s, @MatrixGroupStockID#s, @MatrixGroupBarcode#s, @MatrixCategoryStockID#s, @MatrixCategoryBarcode#s, @MatrixUDGroup1StockID#s, @MatrixUDGroup1Barcode#s, @MatrixUDGroup2StockID#s, @MatrixUDGroup2Barcode#s, @MatrixUDGroup3StockID#s, @MatrixUDGroup3Barcode#s, @CreateBy#s, @CreateDate#t, @EditBy#s, @EditDate#t, @Stamp#n, @AcTaxIDSupply#s, @AcTaxIDPurchase#s, @StockIsGSTInclusive#s, @IsEnableServiceCharge#s, @AcStockGLPostingID#s, @StockReferenceCost#n, @AcStockTypeID#s, @StockPrice2IsGSTInclusive#s, @StockPrice3IsGSTInclusive#s, @StockPrice4IsGSTInclusive#s, @StockPrice5IsGSTInclusive#s, @IsStockNotesAddToSales#s, @StockIsOpenQuantity#s, @StockIsSerialNumber#s")
                        sbBranchM.SetParameter("AcStockMatrixMID", item.Item("AcStockMatrixMID").ToString, True)
                        ' DocumentDate is also converted with no null check, so a null value
                        ' throws and ends the loop through the outer Catch.
                        sbBranchM.SetParameter("DocumentDate", Convert.ToDateTime(item.Item("DocumentDate")))
                        sbBranchM.SetParameter("StockArticleNo", item.Item("StockArticleNo").ToString, True)
                        ' The company ID comes from the branch connection, not from the server
                        ' row, so every copied master is stored under the branch's own company.
                        ' The detail rows below do the same.
                        sbBranchM.SetParameter("AcCompanyID", SmartClientEmbeddedDB.Instance.BranchConnection.AcCompanyID, True)
                        sbBranchM.SetParameter("RefDocumentNo", item.Item("RefDocumentNo").ToString, True)
                        sbBranchM.SetParameter("DocumentRemark", item.Item("DocumentRemark").ToString, True)
                        sbBranchM.SetParameter("ExtraRemark1", item.Item("ExtraRemark1").ToString, True)
                        sbBranchM.SetParameter("ExtraRemark2", item.Item("ExtraRemark2").ToString, True)
                        sbBranchM.SetParameter("ExtraRemark3", item.Item("ExtraRemark3").ToString, True)
                        sbBranchM.SetParameter("ExtraRemark4", item.Item("ExtraRemark4").ToString, True)
                        sbBranchM.SetParameter("DocumentNote", item.Item("DocumentNote").ToString, True)
                        sbBranchM.SetParameter("AcStockMatrixFormatID", item.Item("AcStockMatrixFormatID").ToString, True)
                        sbBranchM.SetParameter("AcStockBrandID", item.Item("AcStockBrandID").ToString, True)
                        sbBranchM.SetParameter("AcStockGroupID", item.Item("AcStockGroupID").ToString, True)
                        sbBranchM.SetParameter("AcStockCategoryID", item.Item("AcStockCategoryID").ToString, True)
                        sbBranchM.SetParameter("AcStockUDGroup1ID", item.Item("AcStockUDGroup1ID").ToString, True)
                        sbBranchM.SetParameter("AcStockUDGroup2ID", item.Item("AcStockUDGroup2ID").ToString, True)
                        sbBranchM.SetParameter("AcStockUDGroup3ID", item.Item("AcStockUDGroup3ID").ToString, True)
                        sbBranchM.SetParameter("AcStockUOMID", item.Item("AcStockUOMID").ToString, True)
                        sbBranchM.SetParameter("AcStockUOMIDBaseID", item.Item("AcStockUOMIDBaseID").ToString, True)
                        sbBranchM.SetParameter("StockDescription1", item.Item("StockDescription1").ToString, True)
                        sbBranchM.SetParameter("IsStockDescription1IncludeBrand", item.Item("IsStockDescription1IncludeBrand").ToString, True)
                        sbBranchM.SetParameter("IsStockDescription1IncludeGroup", item.Item("IsStockDescription1IncludeGroup").ToString, True)
                        sbBranchM.SetParameter("IsStockDescription1IncludeCategory", item.Item("IsStockDescription1IncludeCategory").ToString, True)
                        sbBranchM.SetParameter("IsStockDescription1IncludeColor", item.Item("IsStockDescription1IncludeColor").ToString, True)
                        sbBranchM.SetParameter("IsStockDescription1IncludeSize", item.Item("IsStockDescription1IncludeSize").ToString, True)
                        sbBranchM.SetParameter("IsStockDescription1IncludeUDGroup1", item.Item("IsStockDescription1IncludeUDGroup1").ToString, True)
                        sbBranchM.SetParameter("IsStockDescription1IncludeUDGroup2", item.Item("IsStockDescription1IncludeUDGroup2").ToString, True)
                        sbBranchM.SetParameter("IsStockDescription1IncludeUDGroup3", item.Item("IsStockDescription1IncludeUDGroup3").ToString, True)
                        sbBranchM.SetParameter("StockDescription2", item.Item("StockDescription2").ToString, True)
                        ' Numeric columns go through Decimal and then Double. A null value throws
                        ' an InvalidCastException, which the outer Catch records and which ends
                        ' the remaining masters.
                        sbBranchM.SetParameter("StockUOMRate", Convert.ToDouble(Convert.ToDecimal(item.Item("StockUOMRate"))))
                        sbBranchM.SetParameter("StockCost", Convert.ToDouble(Convert.ToDecimal(item.Item("StockCost"))))
                        sbBranchM.SetParameter("StockPrice1", Convert.ToDouble(Convert.ToDecimal(item.Item("StockPrice1"))))
                        sbBranchM.SetParameter("StockPrice2", Convert.ToDouble(Convert.ToDecimal(item.Item("StockPrice2"))))
                        sbBranchM.SetParameter("StockPrice3", Convert.ToDouble(Convert.ToDecimal(item.Item("StockPrice3"))))
                        sbBranchM.SetParameter("StockPrice4", Convert.ToDouble(Convert.ToDecimal(item.Item("StockPrice4"))))
                        sbBranchM.SetParameter("StockPrice5", Convert.ToDouble(Convert.ToDecimal(item.Item("StockPrice5"))))
                        sbBranchM.SetParameter("StockGovernmentTaxRate", Convert.ToDouble(Convert.ToDecimal(item.Item("StockGovernmentTaxRate"))))
                        sbBranchM.SetParameter("AcCostingMethodID", item.Item("AcCostingMethodID").ToString, True)
                        sbBranchM.SetParameter("StockIsNotAllowDiscount", item.Item("StockIsNotAllowDiscount").ToString, True)
                        sbBranchM.SetParameter("StockIsActive", item.Item("StockIsActive").ToString, True)
                        sbBranchM.SetParameter("StockIsOpenPrice", item.Item("StockIsOpenPrice").ToString, True)
                        sbBranchM.SetParameter("StockIsWeightItem", item.Item("StockIsWeightItem").ToString, True)
                        sbBranchM.SetParameter("StockIsAutoBOM", item.Item("StockIsAutoBOM").ToString, True)
                        sbBranchM.SetParameter("StockIsConsignIn", item.Item("StockIsConsignIn").ToString, True)
                        sbBranchM.SetParameter("StockNotes", item.Item("StockNotes").ToString, True)
                        sbBranchM.SetParameter("StockISBN", item.Item("StockISBN").ToString, True)
                        sbBranchM.SetParameter("PriceSellAlertLevelMinValue", Convert.ToDouble(Convert.ToDecimal(item.Item("PriceSellAlertLevelMinValue"))))
                        sbBranchM.SetParameter("PriceSellAlertLevelMaxValue", Convert.ToDouble(Convert.ToDecimal(item.Item("PriceSellAlertLevelMaxValue"))))
                        sbBranchM.SetParameter("PricePurchaseAlertLevelMinValue", Convert.ToDouble(Convert.ToDecimal(item.Item("PricePurchaseAlertLevelMinValue"))))
                        sbBranchM.SetParameter("PricePurchaseAlertLevelMaxValue", Convert.ToDouble(Convert.ToDecimal(item.Item("PricePurchaseAlertLevelMaxValue"))))
                        sbBranchM.SetParameter("QuantityAlertLevelOnSell", Convert.ToDouble(Convert.ToDecimal(item.Item("QuantityAlertLevelOnSell"))))
                        sbBranchM.SetParameter("QuantityAlertLevelOnPurchase", Convert.ToDouble(Convert.ToDecimal(item.Item("QuantityAlertLevelOnPurchase"))))
                        sbBranchM.SetParameter("QuantityMinimumLevel", Convert.ToDouble(Convert.ToDecimal(item.Item("QuantityMinimumLevel"))))
                        sbBranchM.SetParameter("QuantityMaximumLevel", Convert.ToDouble(Convert.ToDecimal(item.Item("QuantityMaximumLevel"))))
                        sbBranchM.SetParameter("QuantityReorderLevel", Convert.ToDouble(Convert.ToDecimal(item.Item("QuantityReorderLevel"))))
                        sbBranchM.SetParameter("QuantityReoderDefaultValue", Convert.ToDouble(Convert.ToDecimal(item.Item("QuantityReoderDefaultValue"))))
                        sbBranchM.SetParameter("QuantityNormalLevel", Convert.ToDouble(Convert.ToDecimal(item.Item("QuantityNormalLevel"))))
                        sbBranchM.SetParameter("IsEnablePriceSellAlertLevelMin", item.Item("IsEnablePriceSellAlertLevelMin").ToString, True)
                        sbBranchM.SetParameter("IsEnablePriceSellAlertLevelMax", item.Item("IsEnablePriceSellAlertLevelMax").ToString, True)
                        sbBranchM.SetParameter("IsEnablePricePurchaseAlertLevelMin", item.Item("IsEnablePricePurchaseAlertLevelMin").ToString, True)
                        sbBranchM.SetParameter("IsEnablePricePurchaseAlertLevelMax", item.Item("IsEnablePricePurchaseAlertLevelMax").ToString, True)
                        sbBranchM.SetParameter("IsEnableQuantityAlertLevelOnSell", item.Item("IsEnableQuantityAlertLevelOnSell").ToString, True)
                        sbBranchM.SetParameter("IsEnableQuantityAlertLevelOnPurchase", item.Item("IsEnableQuantityAlertLevelOnPurchase").ToString, True)
                        sbBranchM.SetParameter("MatrixBrandStockID", item.Item("MatrixBrandStockID").ToString, True)
                        sbBranchM.SetParameter("MatrixBrandBarcode", item.Item("MatrixBrandBarcode").ToString, True)
                        sbBranchM.SetParameter("MatrixGroupStockID", item.Item("MatrixGroupStockID").ToString, True)
                        sbBranchM.SetParameter("MatrixGroupBarcode", item.Item("MatrixGroupBarcode").ToString, True)
                        sbBranchM.SetParameter("MatrixCategoryStockID", item.Item("MatrixCategoryStockID").ToString, True)
                        sbBranchM.SetParameter("MatrixCategoryBarcode", item.Item("MatrixCategoryBarcode").ToString, True)
                        sbBranchM.SetParameter("MatrixUDGroup1StockID", item.Item("MatrixUDGroup1StockID").ToString, True)
                        sbBranchM.SetParameter("MatrixUDGroup1Barcode", item.Item("MatrixUDGroup1Barcode").ToString, True)
                        sbBranchM.SetParameter("MatrixUDGroup2StockID", item.Item("MatrixUDGroup2StockID").ToString, True)
                        sbBranchM.SetParameter("MatrixUDGroup2Barcode", item.Item("MatrixUDGroup2Barcode").ToString, True)
                        sbBranchM.SetParameter("MatrixUDGroup3StockID", item.Item("MatrixUDGroup3StockID").ToString, True)
                        sbBranchM.SetParameter("MatrixUDGroup3Barcode", item.Item("MatrixUDGroup3Barcode").ToString, True)
                        sbBranchM.SetParameter("CreateBy", item.Item("CreateBy").ToString, True)
                        ' CreateDate is converted without the null check used for the child rows,
                        ' so a null one aborts the run. A null EditDate is sent as NULL.
                        sbBranchM.SetParameter("CreateDate", Convert.ToDateTime(item.Item("CreateDate")))
                        sbBranchM.SetParameter("EditBy", item.Item("EditBy").ToString, True)
                        sbBranchM.SetParameter("EditDate", If(IsDBNull(item.Item("EditDate")), "", item.Item("EditDate")))
                        sbBranchM.SetParameter("Stamp", Convert.ToInt32(item.Item("Stamp")))
                        sbBranchM.SetParameter("AcTaxIDSupply", item.Item("AcTaxIDSupply").ToString, True)
                        sbBranchM.SetParameter("AcTaxIDPurchase", item.Item("AcTaxIDPurchase").ToString, True)
                        sbBranchM.SetParameter("StockIsGSTInclusive", item.Item("StockIsGSTInclusive").ToString, True)
                        sbBranchM.SetParameter("IsEnableServiceCharge", item.Item("IsEnableServiceCharge").ToString, True)
                        sbBranchM.SetParameter("AcStockGLPostingID", item.Item("AcStockGLPostingID").ToString, True)
                        sbBranchM.SetParameter("StockReferenceCost", Convert.ToDouble(Convert.ToDecimal(item.Item("StockReferenceCost"))))
                        sbBranchM.SetParameter("AcStockTypeID", item.Item("AcStockTypeID").ToString, True)
                        sbBranchM.SetParameter("StockPrice2IsGSTInclusive", item.Item("StockPrice2IsGSTInclusive").ToString, True)
                        sbBranchM.SetParameter("StockPrice3IsGSTInclusive", item.Item("StockPrice3IsGSTInclusive").ToString, True)
                        sbBranchM.SetParameter("StockPrice4IsGSTInclusive", item.Item("StockPrice4IsGSTInclusive").ToString, True)
                        sbBranchM.SetParameter("StockPrice5IsGSTInclusive", item.Item("StockPrice5IsGSTInclusive").ToString, True)
                        sbBranchM.SetParameter("IsStockNotesAddToSales", item.Item("IsStockNotesAddToSales").ToString, True)
                        sbBranchM.SetParameter("StockIsOpenQuantity", item.Item("StockIsOpenQuantity").ToString, True)
                        sbBranchM.SetParameter("StockIsSerialNumber", item.Item("StockIsSerialNumber").ToString, True)
                        ' Commands are rendered to SQL text by GenerateScript and appended, not
                        ' executed, so the whole master runs later as one batch inside the
                        ' transaction.
                        strBuilder.AppendLine(sbBranchM.GenerateScript(sbBranchM.SQL))


                        ' All of this master's detail rows on the branch are deleted before the
                        ' server's rows are re-added. Details removed on the server therefore
                        ' disappear on the branch too.
                        sbBranchDDelete = New SmartBranchCommand("DELETE AcStockMatrixD WHERE AcStockMatrixMID = @AcStockMatrixMID#s")
                        sbBranchDDelete.SetParameter("AcStockMatrixMID", item.Item("AcStockMatrixMID").ToString, True)
                        strBuilder.AppendLine(sbBranchM.GenerateScript(sbBranchDDelete.SQL))

                        ' The details are read from the server per master, which costs one round
                        ' trip for details, one for colors and one for sizes on every master.
                        sCommandD = New SmartCommand("SELECT * FROM AcStockMatrixD WHERE AcStockMatrixMID = @AcStockMatrixMID#s")
                        sCommandD.SetParameter("AcStockMatrixMID", item.Item("AcStockMatrixMID").ToString, True)
                        dtServerD = sCommandD.ExecuteDataTable(eRscMaster)
                        ' When the server has no detail rows, only the delete remains in the
                        ' script, so the branch ends with none for this master.
                        For Each itemD As DataRow In dtServerD.Rows
                            sbBranchDAddNew = New SmartBranchCommand("Exec pfSyncSubCompAcStockMatrixDAddNewUpdateExists @AcStockMatrixDID#s, @AcStockMatrixMID#s, @AcCompanyID#s, @AcStockID#s, @AcStockUOMID#s, @StockBarcode#s, @StockDescription1#s, @AcStockColorID#s, @AcStockSizeID#s, @StockArticleNo#s, @IsNewRecord#s, @IsStockBarcodeExists#s, @IsStockExists#s, @CreateBy#s, @CreateDate#t, @EditBy#s, @EditDate#t, @Stamp#n ")
                            sbBranchDAddNew.SetParameter("AcStockMatrixDID", itemD.Item("AcStockMatrixDID").ToString, True)
                            sbBranchDAddNew.SetParameter("AcStockMatrixMID", itemD.Item("AcStockMatrixMID").ToString, True)
                            sbBranchDAddNew.SetParameter("AcCompanyID", SmartClientEmbeddedDB.Instance.BranchConnection.AcCompanyID, True)
                            sbBranchDAddNew.SetParameter("AcStockID", itemD.Item("AcStockID").ToString, True)
                            sbBranchDAddNew.SetParameter("AcStockUOMID", itemD.Item("AcStockUOMID").ToString, True)
                            sbBranchDAddNew.SetParameter("StockBarcode", itemD.Item("StockBarcode").ToString, True)
                            sbBranchDAddNew.SetParameter("StockDescription1", itemD.Item("StockDescription1").ToString, True)
                            sbBranchDAddNew.SetParameter("AcStockColorID", itemD.Item("AcStockColorID").ToString, True)
                            sbBranchDAddNew.SetParameter("AcStockSizeID", itemD.Item("AcStockSizeID").ToString, True)
                            sbBranchDAddNew.SetParameter("StockArticleNo", itemD.Item("StockArticleNo").ToString, True)
                            sbBranchDAddNew.SetParameter("IsNewRecord", itemD.Item("IsNewRecord").ToString, True)
                            sbBranchDAddNew.SetParameter("IsStockBarcodeExists", itemD.Item("IsStockBarcodeExists").ToString, True)
                            sbBranchDAddNew.SetParameter("IsStockExists", itemD.Item("IsStockExists").ToString, True)
                            sbBranchDAddNew.SetParameter("CreateBy", itemD.Item("CreateBy").ToString, True)
                            ' Detail dates follow the same rule as the format rows: a null or
                            ' non-date value becomes the local current time.
                            If Not IsDBNull(itemD.Item("CreateDate")) AndAlso IsDate(itemD.Item("CreateDate")) Then
                                sbBranchDAddNew.SetParameter("CreateDate", Convert.ToDateTime(itemD.Item("CreateDate")))
                            Else
                                sbBranchDAddNew.SetParameter("CreateDate", Now())
                            End If
                            sbBranchDAddNew.SetParameter("EditBy", itemD.Item("EditBy").ToString, True)
                            If Not IsDBNull(itemD.Item("EditDate")) AndAlso IsDate(itemD.Item("EditDate")) Then
                                sbBranchDAddNew.SetParameter("EditDate", Convert.ToDateTime(itemD.Item("EditDate")))
                            Else
                                sbBranchDAddNew.SetParameter("EditDate", Now())
                            End If
                            sbBranchDAddNew.SetParameter("Stamp", Convert.ToInt32(itemD.Item("Stamp")))
                            strBuilder.AppendLine(sbBranchDAddNew.GenerateScript(sbBranchDAddNew.SQL))
                        Next
                        ' Colors are handled like the details: delete every branch row for the
                        ' master, then append an upsert for each server row.
                        sbBranchChildDelete = New SmartBranchCommand("DELETE AcStockMatrixColor WHERE AcStockMatrixMID = @AcStockMatrixMID#s")
                        sbBranchChildDelete.SetParameter("AcStockMatrixMID", item.Item("AcStockMatrixMID").ToString, True)
                        strBuilder.AppendLine(sbBranchM.GenerateScript(sbBranchChildDelete.SQL))
                        Dim sCommandColor As SmartCommand
                        sCommandColor = New SmartCommand("SELECT * FROM AcStockMatrixColor WHERE AcStockMatrixMID = @AcStockMatrixMID#s")
                        sCommandColor.SetParameter("AcStockMatrixMID", item.Item("AcStockMatrixMID").ToString, True)
                        dtServerColor = sCommandColor.ExecuteDataTable(eRscMaster)
                        For Each itemColor As DataRow In dtServerColor.Rows
                            Dim sbBranchColorAddNew As SmartBranchCommand
                            sbBranchColorAddNew = New SmartBranchCommand("Exec pfSyncSubCompAcStockMatrixColorAddNewUpdateExists @AcStockMatrixColorID#s, @AcStockMatrixMID#s, @ItemNo#n, @ItemDisplaySeq#n, @AcStockColorID#s, @AcStockColorDesc#s, @MatrixColorStockID#s, @MatrixColorBarcode#s, @CreateBy#s, @CreateDate#t, @EditBy#s, @EditDate#t, @Stamp#n ")
                            sbBranchColorAddNew.SetParameter("AcStockMatrixColorID", itemColor.Item("AcStockMatrixColorID").ToString, True)
                            sbBranchColorAddNew.SetParameter("AcStockMatrixMID", itemColor.Item("AcStockMatrixMID").ToString, True)
                            ' ItemNo is sent as an integer. ItemDisplaySeq goes through Decimal to
                            ' Double like the other numeric fields, and a null in either one
                            ' throws.
                            sbBranchColorAddNew.SetParameter("ItemNo", Convert.ToInt32(itemColor.Item("ItemNo")))
                            sbBranchColorAddNew.SetParameter("ItemDisplaySeq", Convert.ToDouble(Convert.ToDecimal(itemColor.Item("ItemDisplaySeq"))))
                            sbBranchColorAddNew.SetParameter("AcStockColorID", itemColor.Item("AcStockColorID").ToString, True)
                            sbBranchColorAddNew.SetParameter("AcStockColorDesc", itemColor.Item("AcStockColorDesc").ToString, True)
                            sbBranchColorAddNew.SetParameter("MatrixColorStockID", itemColor.Item("MatrixColorStockID").ToString, True)
                            sbBranchColorAddNew.SetParameter("MatrixColorBarcode", itemColor.Item("MatrixColorBarcode").ToString, True)
                            sbBranchColorAddNew.SetParameter("CreateBy", itemColor.Item("CreateBy").ToString, True)
                            If Not IsDBNull(itemColor.Item("CreateDate")) AndAlso IsDate(itemColor.Item("CreateDate")) Then
                                sbBranchColorAddNew.SetParameter("CreateDate", Convert.ToDateTime(itemColor.Item("CreateDate")))
                            Else
                                sbBranchColorAddNew.SetParameter("CreateDate", Now())
                            End If
                            sbBranchColorAddNew.SetParameter("EditBy", itemColor.Item("EditBy").ToString, True)
                            If Not IsDBNull(itemColor.Item("EditDate")) AndAlso IsDate(itemColor.Item("EditDate")) Then
                                sbBranchColorAddNew.SetParameter("EditDate", Convert.ToDateTime(itemColor.Item("EditDate")))
                            Else
                                sbBranchColorAddNew.SetParameter("EditDate", Now())
                            End If
                            sbBranchColorAddNew.SetParameter("Stamp", Convert.ToInt32(itemColor.Item("Stamp")))
                            strBuilder.AppendLine(sbBranchColorAddNew.GenerateScript(sbBranchColorAddNew.SQL))
                        Next
                        ' Sizes repeat the same delete-then-upsert pattern for this master.
                        sbBranchChildDelete = New SmartBranchCommand("DELETE AcStockMatrixSize WHERE AcStockMatrixMID = @AcStockMatrixMID#s")
                        sbBranchChildDelete.SetParameter("AcStockMatrixMID", item.Item("AcStockMatrixMID").ToString, True)
                        strBuilder.AppendLine(sbBranchM.GenerateScript(sbBranchChildDelete.SQL))
                        Dim sCommandSize As SmartCommand
                        sCommandSize = New SmartCommand("SELECT * FROM AcStockMatrixSize WHERE AcStockMatrixMID = @AcStockMatrixMID#s")
                        sCommandSize.SetParameter("AcStockMatrixMID", item.Item("AcStockMatrixMID").ToString, True)
                        dtServerSize = sCommandSize.ExecuteDataTable(eRscMaster)
                        For Each itemSize As DataRow In dtServerSize.Rows
                            Dim sbBranchSizeAddNew As SmartBranchCommand
                            sbBranchSizeAddNew = New SmartBranchCommand("Exec pfSyncSubCompAcStockMatrixSizeAddNewUpdateExists @AcStockMatrixSizeID#s, @AcStockMatrixMID#s, @ItemNo#n, @ItemDisplaySeq#n, @AcStockSizeID#s, @AcStockSizeDesc#s, @MatrixSizeStockID#s, @MatrixSizeBarcode#s, @CreateBy#s, @CreateDate#t, @EditBy#s, @EditDate#t, @Stamp#n ")
                            sbBranchSizeAddNew.SetParameter("AcStockMatrixSizeID", itemSize.Item("AcStockMatrixSizeID").ToString, True)
                            sbBranchSizeAddNew.SetParameter("AcStockMatrixMID", itemSize.Item("AcStockMatrixMID").ToString, True)
                            sbBranchSizeAddNew.SetParameter("ItemNo", Convert.ToInt32(itemSize.Item("ItemNo")))
                            sbBranchSizeAddNew.SetParameter("ItemDisplaySeq", Convert.ToDouble(Convert.ToDecimal(itemSize.Item("ItemDisplaySeq"))))
                            sbBranchSizeAddNew.SetParameter("AcStockSizeID", itemSize.Item("AcStockSizeID").ToString, True)
                            sbBranchSizeAddNew.SetParameter("AcStockSizeDesc", itemSize.Item("AcStockSizeDesc").ToString, True)
                            sbBranchSizeAddNew.SetParameter("MatrixSizeStockID", itemSize.Item("MatrixSizeStockID").ToString, True)
                            sbBranchSizeAddNew.SetParameter("MatrixSizeBarcode", itemSize.Item("MatrixSizeBarcode").ToString, True)
                            sbBranchSizeAddNew.SetParameter("CreateBy", itemSize.Item("CreateBy").ToString, True)
                            If Not IsDBNull(itemSize.Item("CreateDate")) AndAlso IsDate(itemSize.Item("CreateDate")) Then
                                sbBranchSizeAddNew.SetParameter("CreateDate", Convert.ToDateTime(itemSize.Item("CreateDate")))
                            Else
                                sbBranchSizeAddNew.SetParameter("CreateDate", Now())
                            End If
                            sbBranchSizeAddNew.SetParameter("EditBy", itemSize.Item("EditBy").ToString, True)
                            If Not IsDBNull(itemSize.Item("EditDate")) AndAlso IsDate(itemSize.Item("EditDate")) Then
                                sbBranchSizeAddNew.SetParameter("EditDate", Convert.ToDateTime(itemSize.Item("EditDate")))
                            Else
                                sbBranchSizeAddNew.SetParameter("EditDate", Now())
                            End If
                            sbBranchSizeAddNew.SetParameter("Stamp", Convert.ToInt32(itemSize.Item("Stamp")))
                            strBuilder.AppendLine(sbBranchSizeAddNew.GenerateScript(sbBranchSizeAddNew.SQL))
                        Next
                        ' COMMIT closes the transaction opened at the top of the script. Nothing
                        ' reaches the branch until the whole script is executed just below.
                        strBuilder.AppendLine("COMMIT")

                        Dim sbBranchScript As SmartBranchCommand
                        sbBranchScript = New SmartBranchCommand(strBuilder.ToString)
                        ' The full script for this master runs as one command on the branch.
                        ' Masters handled earlier in the loop are already committed and stay that
                        ' way if a later one fails.
                        sbBranchScript.ExecuteNonQueryCommand(eRscMaster)
                    Next
                End If
            Catch ex As Exception
                ' The first exception stops all remaining masters. Its full text goes into
                ' eRscMaster, which the caller sees and which the end-of-run log includes.
                eRscMaster.Add(ex.ToString)
            End Try
        End If


        ' The bar is forced to its maximum whether or not the run succeeded or stopped early.
        pbarMaster.Position = pbarMaster.Properties.Maximum
        ' The closing log entry appends the collected error text when there is any, under the same
        ' "Stock Matrix Download" heading as the start entry.
        If eRscMaster.Count > 0 Then
            SmartFileLogger.Instance().WriteToLog("End" + vbNewLine + eRscMaster.Text, "Stock Matrix Download")
        Else
            SmartFileLogger.Instance().WriteToLog("End", "Stock Matrix Download")
        End If
    End Sub

End Class
