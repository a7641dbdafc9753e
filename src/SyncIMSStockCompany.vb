' Fetches stock-company rows for the current company through a stored procedure and writes each
' into the branch database, and also holds a chunked, multi-threaded download of a zip from the
' server's shared file list. SynchronizeData requests all rows or only updates, upserts every row
' locally, and for fixed-cost items may replace the local fixed-cost entries in one transaction.
' The download path finds the file named by FTargetDownloadFileID through the default property and
' splits it into ChunkSize pieces. It then queues one thread-pool work item per piece; the workers
' share one FileStream and Shared counters and write each piece at its own offset. ChunkCount must
' be read before queuing, because that read arms the countdown that lets the last worker close the
' file, and progress reaches the form only through FMyUI.Invoke.
Imports RemObjects.SDK
Imports System.Threading
Imports System.IO
Partial Public Class SyncIMSStockCompany
    Inherits SmartSync

    ''' <summary>
    ''' A fresh GUID for each instance, so the zip looked up as this name plus ".zip" differs from
    ''' one instance to the next.
    ''' </summary>
    Private FTargetDownloadFileID As String = "Stock-" + Guid.NewGuid.ToString()
    Private FTargetDownloadDirectory As String = My.Application.Info.DirectoryPath + "\Download\"
    ''' <summary>
    ''' Form that owns pbarMaster. Its controls belong to the UI thread, so worker threads reach it
    ''' only through Invoke.
    ''' </summary>
    Private FMyUI As ics80010SyncSubCompStock

    ''' <summary>
    ''' DownloadAll seeds IsFreshDownloadAll. SynchronizeData turns it into IsUpdateOnly "N" for a
    ''' full download or "Y" for changes only, and then clears it.
    ''' </summary>
    Public Sub New(ByVal DownloadAll As Boolean, ByRef myUI As ics80010SyncSubCompStock)
        MyBase.New()
        IsFreshDownloadAll = DownloadAll
        FMyUI = myUI
    End Sub

#Region "Download File Chunk Implementation by Push mechanism"
    ''' <summary>
    ''' Shared by all instances. MyLock serialises seek-and-write on the download stream,
    ''' AsyncOpsCount holds the number of chunks still outstanding, and AsyncOpsAreDoneEvent is set
    ''' when that count reaches zero. Because they are Shared, one count covers every instance's
    ''' download.
    ''' </summary>
    Private Shared MyLock As New Object
    Private Shared AsyncOpsCount As Integer = 0
    Private Shared AsyncOpsAreDoneEvent As New AutoResetEvent(False)

    ''' <summary>
    ''' Matches AddToLog's signature so Control.Invoke can run progress updates from pool threads on
    ''' the UI thread.
    ''' </summary>
    Private Delegate Sub AddToLogCallback(ByVal aValue As String, ByVal aIsPartJobDone As Boolean, ByVal aIsAllJobDone As Boolean)

    ''' <summary>
    ''' Turns a size text with an optional B, K or M suffix into bytes. "64K" gets multiplier 1024,
    ''' loses its last character and gives 64 * 1024 = 65536. "2M" would give 2 * 1048576, "512B"
    ''' gives 512, and text with no recognised suffix is converted whole.
    ''' </summary>
    Public ReadOnly Property ChunkSize() As Integer
        Get
            Dim lChunkSize As String = "64K"

            ' Rejects a blank size before Substring below, which would be called with -1 on an
            ' empty string.
            If lChunkSize.Trim.Length = 0 Then
                Throw New Exception("Chunk size should be specified.")
            End If

            Dim lMultiplier As Integer = 1
            If lChunkSize.EndsWith("K") Then lMultiplier = 1024
            If lChunkSize.EndsWith("M") Then lMultiplier = 1024 * 1024

            ' Only the final character is treated as a unit. "B" is stripped without scaling.
            Dim lChunkSizeUnit As String = lChunkSize.Substring(lChunkSize.Length - 1)
            Dim lHasSizeUnit As Boolean = (lChunkSizeUnit = "B" OrElse lChunkSizeUnit = "K" OrElse lChunkSizeUnit = "M")

            If lHasSizeUnit Then
                lChunkSize = lChunkSize.Remove(lChunkSize.Length - 1)
            End If
            ' Convert.ToInt32 throws if what remains is not an integer, and a large M value
            ' overflows Integer.
            Return Convert.ToInt32(lChunkSize) * lMultiplier
        End Get
    End Property

    ''' <summary>
    ''' Number of ChunkSize pieces needed to cover the target zip, or 0 when the server lists no
    ''' such file. Reading it has side effects: it sets the progress bar's Maximum and resets the
    ''' Shared AsyncOpsCount to the same number. It therefore starts the workers' countdown and must
    ''' be read on the UI thread before any chunk is queued.
    ''' </summary>
    Public ReadOnly Property ChunkCount() As Integer
        Get
            Dim lFileInfo As SmartIMSLibrary.TFileInfo = Me(FTargetDownloadFileID & ".zip")
            If lFileInfo Is Nothing Then Return 0

            ' Ceiling division. A 150000-byte file gives 150000 \ 65536 = 2 with remainder 18928,
            ' and the non-zero remainder adds a third, shorter chunk. A file of exactly 131072
            ' bytes gives 2.
            Dim lResult As Integer = lFileInfo.Size \ ChunkSize
            If CBool(lFileInfo.Size Mod ChunkSize) Then lResult = lResult + 1

            FMyUI.pbarMaster.Properties.Maximum = lResult
            AsyncOpsCount = lResult
            Return lResult
        End Get
    End Property

    ''' <summary>
    ''' Fetches the whole server file list and stops at the first entry whose name equals sFileName.
    ''' Any exception, including a failed call, is shown in a message box instead of being thrown.
    ''' </summary>
    Private Sub ShowSharedFolderContent(ByVal sFileName As String)
        Try
            Dim lFiles As SmartIMSLibrary.TFileInfo() = SmartConnectionLib.Instance().SmartDynamicSQL.GetFileList()
            For Each file As SmartIMSLibrary.TFileInfo In lFiles
                If file.FileName = sFileName Then
                    Dim item As New ListViewItem(New String() {file.FileName, file.Size.ToString(), file.TypeName})
                    item.Tag = file
                    Exit For
                End If
            Next

        Catch ex As Exception
            MessageBox.Show("The following exception occured:" + vbLf & vbLf + ex.Message)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Default property, so Me(name) resolves here. Each read fetches the server's file list again
    ''' and returns the first TFileInfo whose FileName equals sFileName. It returns Nothing when
    ''' nothing matches and also when the call fails (after a message box), so callers see both
    ''' cases as "no file".
    ''' </summary>
    Default Public ReadOnly Property SelectedFile(ByVal sFileName As String) As SmartIMSLibrary.TFileInfo
        Get
            Dim item As ListViewItem = Nothing
            Try
                Dim lFiles As SmartIMSLibrary.TFileInfo() = SmartConnectionLib.Instance().SmartDynamicSQL.GetFileList()
                For Each file As SmartIMSLibrary.TFileInfo In lFiles
                    If file.FileName = sFileName Then
                        item = New ListViewItem(New String() {file.FileName, file.Size.ToString(), file.TypeName})
                        item.Tag = file
                        Exit For
                    End If
                Next

            Catch ex As Exception
                MessageBox.Show("The following exception occured:" + vbLf & vbLf + ex.Message)
            End Try
            If item Is Nothing Then Return Nothing
            ' The match is carried through the ListViewItem's Tag, so the returned object is the
            ' entry from the fetched list.
            Return DirectCast(item.Tag, SmartIMSLibrary.TFileInfo)
        End Get
    End Property

    ''' <summary>
    ''' Runs on the UI thread through FMyUI.Invoke. Each call with aIsPartJobDone True moves
    ''' pbarMaster one step, so after n successful chunks the bar shows n of the Maximum that
    ''' ChunkCount set. Start messages and failed chunks pass False and leave the bar where it is.
    ''' </summary>
    Private Sub AddToLog(ByVal aValue As String, ByVal aIsPartJobDone As Boolean, ByVal aIsAllJobDone As Boolean)
        If aIsPartJobDone = True Then
            Me.FMyUI.pbarMaster.Position += 1
        End If
        If aIsAllJobDone = True Then
        End If
    End Sub

    ''' <summary>
    ''' Pool work item for one chunk. It logs the start and fetches chunk ChunkNo (1-based) of
    ''' ChunkSize bytes from the server. It then copies the data into a byte array and writes it at
    ''' the chunk's own offset in the shared stream. Chunks can finish in any order; the offset, not
    ''' the arrival order, puts each in place.
    ''' </summary>
    Private Sub DownloadFilePart(ByVal aState As Object)
        Dim lThreadState As DownloadThreadState = DirectCast(aState, DownloadThreadState)
        Dim lChunkData As Types.Binary = Nothing
        ' Wall-clock start for the elapsed figure, which covers the server call, the copy and any
        ' wait for the lock.
        Dim lStartTime As DateTime = Now

        Dim lLogText As String = String.Format("{0}: Downloading chunk#{1} has been started...", lStartTime.ToString("HH:mm:ss:ffff"), lThreadState.ChunkNo)
        ' Control.Invoke waits until the UI thread has run AddToLog, so the worker pauses here
        ' while the UI thread is busy.
        Me.FMyUI.Invoke(New AddToLogCallback(AddressOf AddToLog), lLogText, False, False)

        Try
            lChunkData = SmartConnectionLib.Instance().SmartDynamicSQL.DownloadFilePart(lThreadState.FileName, _
                                                                                        lThreadState.ChunkNo, _
                                                                                        lThreadState.ChunkSize)
            ' Sized to the bytes actually returned, so the last, shorter chunk writes only its
            ' real length and the file ends at the server's size.
            Dim lChunkBytes As Byte() = New Byte(lChunkData.Length - 1) {}
            lChunkData.Read(lChunkBytes, lChunkBytes.Length)

            ' Setting Position and writing must act as one step. Without the lock, another worker
            ' could move Position between the two calls and a chunk would land at the wrong
            ' offset.
            SyncLock MyLock
                ' ChunkNo starts at 1, so chunk 1 goes to offset 0, and chunk 3 of 64K chunks goes
                ' to 65536 * 2 = 131072.
                lThreadState.FileStream.Position = lThreadState.ChunkSize * (lThreadState.ChunkNo - 1)
                lThreadState.FileStream.Write(lChunkBytes, 0, lChunkBytes.Length)
            End SyncLock

            Dim lFinishTime As DateTime = Now
            Dim lTimeElapsed As TimeSpan = lFinishTime - lStartTime
            lLogText = String.Format("{0}: Chunk #{1} was downloaded successfully, download takes {2} ms.",
                                     lFinishTime.ToString("HH:mm:ss:ffff"), lThreadState.ChunkNo, CLng(lTimeElapsed.TotalMilliseconds).ToString())
            Me.FMyUI.Invoke(New AddToLogCallback(AddressOf AddToLog), lLogText, True, False)
        Catch ex As Exception
            ' A failed chunk is reported like the others and still counts down below, so the
            ' last worker closes the stream and no exception ends the process.
            Me.FMyUI.Invoke(New AddToLogCallback(AddressOf AddToLog), ex.Message, False, False)
        End Try

        ' Only the worker that takes the count from 1 to 0 enters here. As the last one, it alone
        ' signals the event, flushes and closes the shared stream, and reports completion.
        If Interlocked.Decrement(AsyncOpsCount) <= 0 Then
            AsyncOpsAreDoneEvent.Set()
            lThreadState.FileStream.Flush()
            lThreadState.FileStream.Close()
            Me.FMyUI.Invoke(New AddToLogCallback(AddressOf AddToLog), "Done.", False, True)
        End If
    End Sub

    ''' <summary>
    ''' Opens the local target file and hands each chunk to the thread pool, then returns without
    ''' waiting. Completion shows up through the "Done." callback or AsyncOpsAreDoneEvent. Nothing
    ''' is created when the server lists no matching zip.
    ''' </summary>
    Private Sub StartDownloadFile()
        Dim ltarget_filename As String
        Dim lFile As SmartIMSLibrary.TFileInfo = Me(Me.FTargetDownloadFileID & ".zip")
        If lFile Is Nothing Then Return

        ltarget_filename = lFile.FileName
        ' Creates the Download folder under the application directory on first use;
        ' CreateDirectory also builds any missing parent folders.
        Dim lTargetDirectory As String = My.Application.Info.DirectoryPath & "\Download"
        If Not Directory.Exists(lTargetDirectory) Then
            Directory.CreateDirectory(lTargetDirectory)
        End If
        ' FileMode.Create truncates an earlier file of the same name. From here the workers own
        ' the stream, and whichever finishes last closes it.
        Dim lFileStream As New FileStream(lTargetDirectory + "\" + ltarget_filename, FileMode.Create, FileAccess.Write)

        ' Requests a process-wide cap of 10 pool worker threads and 512 completion-port threads,
        ' which limits how many chunks download at once.
        ThreadPool.SetMaxThreads(10, 512)
        ' Read once, before queuing. This read sets AsyncOpsCount, and a later read would reset it
        ' while workers are counting down.
        Dim lNumChunk As Integer = Me.ChunkCount
        ' With no chunk to queue, no worker would close the stream.
        If lNumChunk = 0 Then lFileStream.Close()
        ' Each work item gets its own state object and shares only the stream with the others. For
        ' a 150000-byte file this queues chunks 1, 2 and 3.
        For i As Integer = 1 To lNumChunk
            Dim lThreadState As New DownloadThreadState(String.Empty, ltarget_filename, _
                                                        lTargetDirectory, lFileStream, _
                                                        ChunkSize, i)
            ThreadPool.QueueUserWorkItem(AddressOf DownloadFilePart, lThreadState)
        Next
    End Sub
#End Region

    ''' <summary>
    ''' Fetches the stock-company rows for the current company through
    ''' pfSyncSubCompAcStockCompanySelect and writes each into the branch database, showing progress
    ''' on pbarMaster. Errors from the commands are gathered in eRscMaster. The record count goes to
    ''' the log at the start and any error text at the end.
    ''' </summary>
    Public Sub SynchronizeData(ByVal pbarMaster As DevExpress.XtraEditors.ProgressBarControl,
                               ByRef eRscMaster As SmartAccErrMsgList)
        ' A new session ID for each call, sent to the select procedure together with the client
        ' socket ID and the company ID.
        Dim lSessionID As String = Guid.NewGuid().ToString()
        Dim lCompanyID As String = GetCompanyID()
        Dim lSQL As New SmartCommand("Exec pfSyncSubCompAcStockCompanySelect @AcClientSocketID#s, @SessionID#s, @AcCompanyID#s, @IsUpdateOnly#s")
        lSQL.SetParameter("AcClientSocketID", Me.AcClientSocketID, True)
        lSQL.SetParameter("SessionID", lSessionID, True)
        lSQL.SetParameter("AcCompanyID", lCompanyID, True)
        If Me.IsFreshDownloadAll = True Then
            lSQL.SetParameter("IsUpdateOnly", "N", True)
        Else
            lSQL.SetParameter("IsUpdateOnly", "Y", True)
        End If
        ' The flag is cleared after it has been sent, so a later call on this object asks only for
        ' updates. Since it is now False, the Else branch below runs on every call.
        Me.IsFreshDownloadAll = False
        If Me.IsFreshDownloadAll = True Then
        Else
            Me.dtServerData = lSQL.ExecuteDataTable(eRscMaster)
            pbarMaster.Position = 0
            ' The bar's Maximum is the row count. With zero rows the loop is skipped and the log
            ' records "Start (0 records)".
            pbarMaster.Properties.Maximum = Me.dtServerData.Rows.Count
            SmartFileLogger.Instance().WriteToLog("Start (" & dtServerData.Rows.Count.ToString & " records)", "Stock Download")
            For Each DR As DataRow In Me.dtServerData.Rows
                pbarMaster.Position += 1
                ' Keeps the form repainting and responding between rows during a long loop on the
                ' thread that owns pbarMaster.
                Application.DoEvents()

                ' Upserts one row through pfSyncSubCompAcStockCompanyAddNewUpdateExists. Every
                ' value is passed as text from DataRow.ToString, so a DBNull column arrives as an
                ' empty string and a date arrives in the current culture's format.
                Dim lAddNew As New SmartBranchCommand("Exec pfSyncSubCompAcStockCompanyAddNewUpdateExists @AcStockCompanyID#s,@AcCompanyID#s,@AcStockID#s,@AcStockUOMID#s,@StockDescription1#s,@StockDescription2#s,@StockUOMRate#s,@StockCost#s,@StockReferenceCost#s,@StockPrice1#s,@StockPrice2#s,@StockPrice3#s,@StockPrice4#s,@StockPrice5#s,@StockGovernmentTaxRate#s,@AcCostingMethodID#s,@StockBarcode#s,@AcStockTypeID#s,@AcStockBrandID#s,@AcStockCategoryID#s,@AcStockGroupID#s,@AcStockColorID#s,@AcStockSizeID#s,@AcStockUDGroup1ID#s,@AcStockUDGroup2ID#s,@AcStockUDGroup3ID#s,@StockIsNotAllowDiscount#s,@StockIsActive#s,@StockIsOpenPrice#s,@StockIsOpenQuantity#s,@StockIsWeightItem#s,@StockNotes#s,@IsStockNotesAddToSales#s,@CreateBy#s,@CreateDate#t,@EditBy#s,@EditDate#t,@Stamp#s,@StockArticleNo#s,@PriceSellAlertLevelMinValue#s,@PriceSellAlertLevelMaxValue#s,@PricePurchaseAlertLevelMinValue#s,@PricePurchaseAlertLevelMaxValue#s,@QuantityAlertLevelOnSell#s,@QuantityAlertLevelOnPurchase#s,@QuantityMinimumLevel#s,@QuantityMaximumLevel#s,@QuantityReorderLevel#s,@QuantityReoderDefaultValue#s,@QuantityNormalLevel#s,@IsEnablePriceSellAlertLevelMin#s,@IsEnablePriceSellAlertLevelMax#s,@IsEnablePricePurchaseAlertLevelMin#s,@IsEnablePricePurchaseAlertLevelMax#s,@IsEnableQuantityAlertLevelOnSell#s,@IsEnableQuantityAlertLevelOnPurchase#s,@StockIsAutoBOM#s,@StockIsSerialNumber#s,@StockIsConsignIn#s,@StockISBN#s,@AcStockUOMIDBaseID#s, @AcTaxIDSupply#s, @AcTaxIDPurchase#s, @StockIsGSTInclusive#s, @StockPrice2IsGSTInclusive#s, @StockPrice3IsGSTInclusive#s, @StockPrice4IsGSTInclusive#s, @StockPrice5IsGSTInclusive#s, @IsEnableServiceCharge#s, @AcStockGLPostingID#s, @StockRootUomCost#s, @StockRootUomRate#s, @CommissionByAmountStockPrice1#s, @CommissionByAmountStockPrice2#s, @CommissionByAmountStockPrice3#s, @CommissionByAmountStockPrice4#s, @CommissionByAmountStockPrice5#s,@CommissionByPercentStockPrice1#s, @CommissionByPercentStockPrice2#s, @CommissionByPercentStockPrice3#s, @CommissionByPercentStockPrice4#s, @CommissionByPercentStockPrice5#s, @StockPriceMarkupByPercent#s, @StockPrice1ProfitMarginPercent#s, @StockPrice2ProfitMarginPercent#s, @StockPrice3ProfitMarginPercent#s, @StockPrice4ProfitMarginPercent#s, @StockPrice5ProfitMarginPercent#s, @StockPriceMarkupOption#s, @CopyIfNewStockCost#s,@CopyIfNewStockPrice1#s,@CopyIfNewStockPrice2#s,@CopyIfNewStockPrice3#s,@CopyIfNewStockPrice4#s,@CopyIfNewStockPrice5#s,@CopyIfChangeStockCost#s,@CopyIfChangeStockPrice1#s,@CopyIfChangeStockPrice2#s,@CopyIfChangeStockPrice3#s,@CopyIfChangeStockPrice4#s,@CopyIfChangeStockPrice5#s")
                lAddNew.SetParameter("AcStockCompanyID", DR("AcStockCompanyID").ToString, True)
                ' The branch connection's own company ID replaces the row's, so the record is
                ' stored under the local company.
                lAddNew.SetParameter("AcCompanyID", SmartClientEmbeddedDB.Instance.BranchConnection.AcCompanyID, True)
                lAddNew.SetParameter("AcStockID", DR("AcStockID").ToString, True)
                lAddNew.SetParameter("AcStockUOMID", DR("AcStockUOMID").ToString, True)
                lAddNew.SetParameter("StockDescription1", DR("StockDescription1").ToString, True)
                lAddNew.SetParameter("StockDescription2", DR("StockDescription2").ToString, True)
                lAddNew.SetParameter("StockUOMRate", DR("StockUOMRate").ToString, True)
                lAddNew.SetParameter("StockCost", DR("StockCost").ToString, True)
                lAddNew.SetParameter("StockReferenceCost", DR("StockReferenceCost").ToString, True)
                lAddNew.SetParameter("StockPrice1", DR("StockPrice1").ToString, True)
                lAddNew.SetParameter("StockPrice2", DR("StockPrice2").ToString, True)
                lAddNew.SetParameter("StockPrice3", DR("StockPrice3").ToString, True)
                lAddNew.SetParameter("StockPrice4", DR("StockPrice4").ToString, True)
                lAddNew.SetParameter("StockPrice5", DR("StockPrice5").ToString, True)
                lAddNew.SetParameter("StockGovernmentTaxRate", DR("StockGovernmentTaxRate").ToString, True)
                lAddNew.SetParameter("AcCostingMethodID", DR("AcCostingMethodID").ToString, True)
                lAddNew.SetParameter("StockBarcode", DR("StockBarcode").ToString, True)
                lAddNew.SetParameter("AcStockTypeID", DR("AcStockTypeID").ToString, True)
                lAddNew.SetParameter("AcStockBrandID", DR("AcStockBrandID").ToString, True)
                lAddNew.SetParameter("AcStockCategoryID", DR("AcStockCategoryID").ToString, True)
                lAddNew.SetParameter("AcStockGroupID", DR("AcStockGroupID").ToString, True)
                lAddNew.SetParameter("AcStockColorID", DR("AcStockColorID").ToString, True)
                lAddNew.SetParameter("AcStockSizeID", DR("AcStockSizeID").ToString, True)
                lAddNew.SetParameter("AcStockUDGroup1ID", DR("AcStockUDGroup1ID").ToString, True)
                lAddNew.SetParameter("AcStockUDGroup2ID", DR("AcStockUDGroup2ID").ToString, True)
                lAddNew.SetParameter("AcStockUDGroup3ID", DR("AcStockUDGroup3ID").ToString, True)
                lAddNew.SetParameter("StockIsNotAllowDiscount", DR("StockIsNotAllowDiscount").ToString, True)
                lAddNew.SetParameter("StockIsActive", DR("StockIsActive").ToString, True)
                lAddNew.SetParameter("StockIsOpenPrice", DR("StockIsOpenPrice").ToString, True)
                lAddNew.SetParameter("StockIsOpenQuantity", DR("StockIsOpenQuantity").ToString, True)
                lAddNew.SetParameter("StockIsWeightItem", DR("StockIsWeightItem").ToString, True)
                lAddNew.SetParameter("StockNotes", DR("StockNotes").ToString, True)
                lAddNew.SetParameter("IsStockNotesAddToSales", DR("IsStockNotesAddToSales").ToString, True)
                lAddNew.SetParameter("CreateBy", DR("CreateBy").ToString, True)
                lAddNew.SetParameter("CreateDate", DR("CreateDate").ToString, True)
                lAddNew.SetParameter("EditBy", DR("EditBy").ToString, True)
                lAddNew.SetParameter("EditDate", DR("EditDate").ToString, True)
                lAddNew.SetParameter("Stamp", DR("Stamp").ToString, True)
                lAddNew.SetParameter("StockArticleNo", DR("StockArticleNo").ToString, True)
                lAddNew.SetParameter("PriceSellAlertLevelMinValue", DR("PriceSellAlertLevelMinValue").ToString, True)
                lAddNew.SetParameter("PriceSellAlertLevelMaxValue", DR("PriceSellAlertLevelMaxValue").ToString, True)
                lAddNew.SetParameter("PricePurchaseAlertLevelMinValue", DR("PricePurchaseAlertLevelMinValue").ToString, True)
                lAddNew.SetParameter("PricePurchaseAlertLevelMaxValue", DR("PricePurchaseAlertLevelMaxValue").ToString, True)
                lAddNew.SetParameter("QuantityAlertLevelOnSell", DR("QuantityAlertLevelOnSell").ToString, True)
                lAddNew.SetParameter("QuantityAlertLevelOnPurchase", DR("QuantityAlertLevelOnPurchase").ToString, True)
                lAddNew.SetParameter("QuantityMinimumLevel", DR("QuantityMinimumLevel").ToString, True)
                lAddNew.SetParameter("QuantityMaximumLevel", DR("QuantityMaximumLevel").ToString, True)
                lAddNew.SetParameter("QuantityReorderLevel", DR("QuantityReorderLevel").ToString, True)
                lAddNew.SetParameter("QuantityReoderDefaultValue", DR("QuantityReoderDefaultValue").ToString, True)
                lAddNew.SetParameter("QuantityNormalLevel", DR("QuantityNormalLevel").ToString, True)
                lAddNew.SetParameter("IsEnablePriceSellAlertLevelMin", DR("IsEnablePriceSellAlertLevelMin").ToString, True)
                lAddNew.SetParameter("IsEnablePriceSellAlertLevelMax", DR("IsEnablePriceSellAlertLevelMax").ToString, True)
                lAddNew.SetParameter("IsEnablePricePurchaseAlertLevelMin", DR("IsEnablePricePurchaseAlertLevelMin").ToString, True)
                lAddNew.SetParameter("IsEnablePricePurchaseAlertLevelMax", DR("IsEnablePricePurchaseAlertLevelMax").ToString, True)
                lAddNew.SetParameter("IsEnableQuantityAlertLevelOnSell", DR("IsEnableQuantityAlertLevelOnSell").ToString, True)
                lAddNew.SetParameter("IsEnableQuantityAlertLevelOnPurchase", DR("IsEnableQuantityAlertLevelOnPurchase").ToString, True)
                lAddNew.SetParameter("StockIsAutoBOM", DR("StockIsAutoBOM").ToString, True)
                lAddNew.SetParameter("StockIsSerialNumber", DR("StockIsSerialNumber").ToString, True)
                lAddNew.SetParameter("StockIsConsignIn", DR("StockIsConsignIn").ToString, True)
                lAddNew.SetParameter("StockISBN", DR("StockISBN").ToString, True)
                lAddNew.SetParameter("AcStockUOMIDBaseID", DR("AcStockUOMIDBaseID").ToString, True)
                lAddNew.SetParameter("AcTaxIDSupply", DR("AcTaxIDSupply").ToString, True)
                lAddNew.SetParameter("AcTaxIDPurchase", DR("AcTaxIDPurchase").ToString, True)
                lAddNew.SetParameter("StockIsGSTInclusive", DR("StockIsGSTInclusive").ToString, True)
                lAddNew.SetParameter("StockPrice2IsGSTInclusive", DR("StockPrice2IsGSTInclusive").ToString, True)
                lAddNew.SetParameter("StockPrice3IsGSTInclusive", DR("StockPrice3IsGSTInclusive").ToString, True)
                lAddNew.SetParameter("StockPrice4IsGSTInclusive", DR("StockPrice4IsGSTInclusive").ToString, True)
                lAddNew.SetParameter("StockPrice5IsGSTInclusive", DR("StockPrice5IsGSTInclusive").ToString, True)
                lAddNew.SetParameter("IsEnableServiceCharge", DR("IsEnableServiceCharge").ToString, True)
                lAddNew.SetParameter("AcStockGLPostingID", DR("AcStockGLPostingID").ToString, True)
                lAddNew.SetParameter("StockRootUomCost", DR("StockRootUomCost").ToString, True)
                lAddNew.SetParameter("StockRootUomRate", DR("StockRootUomRate").ToString, True)
                lAddNew.SetParameter("CommissionByAmountStockPrice1", DR("CommissionByAmountStockPrice1").ToString, True)
                lAddNew.SetParameter("CommissionByAmountStockPrice2", DR("CommissionByAmountStockPrice2").ToString, True)
                lAddNew.SetParameter("CommissionByAmountStockPrice3", DR("CommissionByAmountStockPrice3").ToString, True)
                lAddNew.SetParameter("CommissionByAmountStockPrice4", DR("CommissionByAmountStockPrice4").ToString, True)
                lAddNew.SetParameter("CommissionByAmountStockPrice5", DR("CommissionByAmountStockPrice5").ToString, True)
                lAddNew.SetParameter("CommissionByPercentStockPrice1", DR("CommissionByPercentStockPrice1").ToString, True)
                lAddNew.SetParameter("CommissionByPercentStockPrice2", DR("CommissionByPercentStockPrice2").ToString, True)
                lAddNew.SetParameter("CommissionByPercentStockPrice3", DR("CommissionByPercentStockPrice3").ToString, True)
                lAddNew.SetParameter("CommissionByPercentStockPrice4", DR("CommissionByPercentStockPrice4").ToString, True)
                lAddNew.SetParameter("CommissionByPercentStockPrice5", DR("CommissionByPercentStockPrice5").ToString, True)
                lAddNew.SetParameter("StockPriceMarkupByPercent", DR("StockPriceMarkupByPercent").ToString, True)
                lAddNew.SetParameter("StockPrice1ProfitMarginPercent", DR("StockPrice1ProfitMarginPercent").ToString, True)
                lAddNew.SetParameter("StockPrice2ProfitMarginPercent", DR("StockPrice2ProfitMarginPercent").ToString, True)
                lAddNew.SetParameter("StockPrice3ProfitMarginPercent", DR("StockPrice3ProfitMarginPercent").ToString, True)
                lAddNew.SetParameter("StockPrice4ProfitMarginPercent", DR("StockPrice4ProfitMarginPercent").ToString, True)
                lAddNew.SetParameter("StockPrice5ProfitMarginPercent", DR("StockPrice5ProfitMarginPercent").ToString, True)
                lAddNew.SetParameter("StockPriceMarkupOption", DR("StockPriceMarkupOption").ToString, True)
                ' The twelve CopyIf flags come from the local SubCompStockSetting, not from the
                ' server row, so the same branch setting goes with every row.
                lAddNew.SetParameter("CopyIfNewStockCost", SmartClientEmbeddedDB.Instance.SubCompStockSetting.CopyIfNewStockCost, True)
                lAddNew.SetParameter("CopyIfNewStockPrice1", SmartClientEmbeddedDB.Instance.SubCompStockSetting.CopyIfNewStockPrice1, True)
                lAddNew.SetParameter("CopyIfNewStockPrice2", SmartClientEmbeddedDB.Instance.SubCompStockSetting.CopyIfNewStockPrice2, True)
                lAddNew.SetParameter("CopyIfNewStockPrice3", SmartClientEmbeddedDB.Instance.SubCompStockSetting.CopyIfNewStockPrice3, True)
                lAddNew.SetParameter("CopyIfNewStockPrice4", SmartClientEmbeddedDB.Instance.SubCompStockSetting.CopyIfNewStockPrice4, True)
                lAddNew.SetParameter("CopyIfNewStockPrice5", SmartClientEmbeddedDB.Instance.SubCompStockSetting.CopyIfNewStockPrice5, True)
                lAddNew.SetParameter("CopyIfChangeStockCost", SmartClientEmbeddedDB.Instance.SubCompStockSetting.CopyIfChangeStockCost, True)
                lAddNew.SetParameter("CopyIfChangeStockPrice1", SmartClientEmbeddedDB.Instance.SubCompStockSetting.CopyIfChangeStockPrice1, True)
                lAddNew.SetParameter("CopyIfChangeStockPrice2", SmartClientEmbeddedDB.Instance.SubCompStockSetting.CopyIfChangeStockPrice2, True)
                lAddNew.SetParameter("CopyIfChangeStockPrice3", SmartClientEmbeddedDB.Instance.SubCompStockSetting.CopyIfChangeStockPrice3, True)
                lAddNew.SetParameter("CopyIfChangeStockPrice4", SmartClientEmbeddedDB.Instance.SubCompStockSetting.CopyIfChangeStockPrice4, True)
                lAddNew.SetParameter("CopyIfChangeStockPrice5", SmartClientEmbeddedDB.Instance.SubCompStockSetting.CopyIfChangeStockPrice5, True)
                lAddNew.ExecuteNonQueryCommand(eRscMaster)

                ' Fixed-cost items also get an entry from pfAcStockFixedCostAsAddNew, with the
                ' row's CreateBy passed as the user.
                If DR("AcCostingMethodID").ToString = "FIXED COST" Then
                    Dim lAddNewStockHeader As New SmartBranchCommand("Exec pfAcStockFixedCostAsAddNew @AcCompanyID#s,@AcStockID#s,@AcStockUOMID#s,@AcUserID#s")
                    lAddNewStockHeader.SetParameter("AcCompanyID", SmartClientEmbeddedDB.Instance.BranchConnection.AcCompanyID, True)
                    lAddNewStockHeader.SetParameter("AcStockID", DR("AcStockID").ToString, True)
                    lAddNewStockHeader.SetParameter("AcStockUOMID", DR("AcStockUOMID").ToString, True)
                    lAddNewStockHeader.SetParameter("AcUserID", DR("CreateBy").ToString, True)
                    lAddNewStockHeader.ExecuteNonQueryCommand(eRscMaster)
                End If

                ' When the local setting copies cost changes, this fixed-cost stock and UOM has
                ' its source fixed-cost rows read and, if there are any, written over the local
                ' ones.
                If SmartClientEmbeddedDB.Instance.SubCompStockSetting.CopyIfChangeStockCost = "Y" And DR("AcCostingMethodID").ToString = "FIXED COST" Then
                    Dim lSelectFixedCostAs As New SmartCommand("Select * From AcStockFixedCostAs Where AcCompanyID = @AcCompanyID#s And AcStockID = @AcStockID#s And AcStockUOMID = @AcStockUOMID#s")
                    ' The read uses lCompanyID, while the delete and inserts below use the branch
                    ' connection's AcCompanyID, so the rows move from one company key to the
                    ' other.
                    lSelectFixedCostAs.SetParameter("AcCompanyID", lCompanyID, True)
                    lSelectFixedCostAs.SetParameter("AcStockID", DR("AcStockID").ToString, True)
                    lSelectFixedCostAs.SetParameter("AcStockUOMID", DR("AcStockUOMID").ToString, True)
                    Dim lResult As DataTable = lSelectFixedCostAs.ExecuteDataTable(eRscMaster)
                    ' With no source rows nothing is deleted, so the local fixed-cost entries stay
                    ' as they are.
                    If lResult.Rows.Count > 0 Then
                        Dim lQuery As New System.Text.StringBuilder
                        ' The delete and every insert are assembled into one script. XACT_ABORT
                        ' makes any run-time error roll back the whole transaction, so a failure
                        ' does not leave the local rows deleted without their replacements.
                        lQuery.AppendLine("SET NOCOUNT ON")
                        lQuery.AppendLine("SET XACT_ABORT ON")
                        lQuery.AppendLine("BEGIN TRAN")
                        Dim lDeleteFixedCostAs As New SmartBranchCommand("Delete AcStockFixedCostAs Where AcCompanyID = @AcCompanyID#s And AcStockID = @AcStockID#s And AcStockUOMID = @AcStockUOMID#s")
                        lDeleteFixedCostAs.SetParameter("AcCompanyID", SmartClientEmbeddedDB.Instance.BranchConnection.AcCompanyID, True)
                        lDeleteFixedCostAs.SetParameter("AcStockID", DR("AcStockID").ToString, True)
                        lDeleteFixedCostAs.SetParameter("AcStockUOMID", DR("AcStockUOMID").ToString, True)
                        lQuery.AppendLine(lDeleteFixedCostAs.GenerateScript(lDeleteFixedCostAs.SQL))
                        For Each DRFixedCostAs As DataRow In lResult.Rows
                            ' NEWID() gives each copied row a fresh key instead of reusing the
                            ' source's AcStockFixedCostAsID. The description, dates, cost and
                            ' audit columns are copied as text.
                            Dim lInsertQuery As New SmartBranchCommand("Insert Into AcStockFixedCostAs (AcStockFixedCostAsID,AcStockFixedCostAsDesc,AcCompanyID,AcStockID,AcStockUOMID,EffectiveDate,EffectiveStockCost,InvalidDate,CreateBy,CreateDate,EditBy,EditDate,Stamp)Values (NEWID(),@AcStockFixedCostAsDesc#s,@AcCompanyID#s,@AcStockID#s,@AcStockUOMID#s,@EffectiveDate#t,@EffectiveStockCost#s,@InvalidDate#t,@CreateBy#s,@CreateDate#t,@EditBy#s,@EditDate#t,@Stamp#s)")
                            lInsertQuery.SetParameter("AcStockFixedCostAsDesc", DRFixedCostAs("AcStockFixedCostAsDesc").ToString, True)
                            lInsertQuery.SetParameter("AcCompanyID", SmartClientEmbeddedDB.Instance.BranchConnection.AcCompanyID, True)
                            lInsertQuery.SetParameter("AcStockID", DRFixedCostAs("AcStockID").ToString, True)
                            lInsertQuery.SetParameter("AcStockUOMID", DRFixedCostAs("AcStockUOMID").ToString, True)
                            lInsertQuery.SetParameter("EffectiveDate", DRFixedCostAs("EffectiveDate").ToString, True)
                            lInsertQuery.SetParameter("EffectiveStockCost", DRFixedCostAs("EffectiveStockCost").ToString, True)
                            lInsertQuery.SetParameter("InvalidDate", DRFixedCostAs("InvalidDate").ToString, True)
                            lInsertQuery.SetParameter("CreateBy", DRFixedCostAs("CreateBy").ToString, True)
                            lInsertQuery.SetParameter("CreateDate", DRFixedCostAs("CreateDate").ToString, True)
                            lInsertQuery.SetParameter("EditBy", DRFixedCostAs("EditBy").ToString, True)
                            lInsertQuery.SetParameter("EditDate", DRFixedCostAs("EditDate").ToString, True)
                            lInsertQuery.SetParameter("Stamp", DRFixedCostAs("Stamp").ToString, True)
                            lQuery.AppendLine(lInsertQuery.GenerateScript(lInsertQuery.SQL))
                        Next
                        lQuery.AppendLine("COMMIT")
                        ' Sent as one batch so that BEGIN TRAN and COMMIT enclose every statement
                        ' built above.
                        Dim lCommand As New SmartBranchCommand(lQuery.ToString)
                        lCommand.ExecuteNonQueryCommand(eRscMaster)
                    End If
                End If
            Next
        End If
        ' Shows a full bar even when the loop was skipped and the Maximum is 0.
        pbarMaster.Position = pbarMaster.Properties.Maximum
        ' eRscMaster.Text is added to the closing log line only when commands reported errors.
        If eRscMaster.Count > 0 Then
            SmartFileLogger.Instance().WriteToLog("End" + vbCrLf + eRscMaster.Text, "Stock Download")
        Else
            SmartFileLogger.Instance().WriteToLog("End", "Stock Download")
        End If
    End Sub
End Class
