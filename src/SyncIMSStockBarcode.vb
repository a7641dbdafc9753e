Imports System.Threading
Imports RemObjects.SDK.Types
Imports SmartIMSSubCompClientSocket.SmartIMSLibrary

''' <summary>
''' Copies stock barcode rows from the central server into the branch database. It also holds a
''' chunked, parallel download of a zip file.
''' </summary>
Public Class SyncIMSStockBarcode
    Inherits SmartSync


#Region "File Download"

    ''' <summary>
    ''' Worker threads reach AddToLog only through FMyUI.Invoke, so the progress bar is touched only
    ''' on the form's thread.
    ''' </summary>
    Private Delegate Sub AddToLogCallback(aValue As String, aIsPartJobDone As Boolean, aIsAllJobDone As Boolean)

    '
    'FTargetDownloadFileID: file ID for target file of download
    '
    Private FTargetDownloadFileID As String = "StockBarcode-" & System.Guid.NewGuid.ToString()

    '
    'FTargetDownloadDirectory: directory where downloaded file is placed.
    '
    Private FTargetDownloadDirectory As String = My.Application.Info.DirectoryPath & "\Download\"

    '
    'FMyUI: pointer to the calling form. It is used for call back function.
    '
    Private FMyUI As ics80010SyncSubCompStock

    '
    'MyLock: lock object for synchronization usage
    '
    Private Shared MyLock As New Object() ' 'Object expressly created for locking purposes

    '
    'AsyncOpsCount: counter of async threads
    '
    Private Shared AsyncOpsCount As Integer = 0

    '
    'AsyncOpsAreDoneEvent: flag indicates all threads have been finished.
    '
    Private Shared AsyncOpsAreDoneEvent As New System.Threading.AutoResetEvent(False)

    '
    'New: To init values from mthod input
    '
    Public Sub New(DownloadAll As Boolean, ByRef myUI As ics80010SyncSubCompStock)

        IsFreshDownloadAll = DownloadAll
        ' FMyUI must be set before ChunkCount or a download runs, since both write to its progress
        ' bar.
        FMyUI = myUI

    End Sub

    '
    'ChunkSize: Size of each chunk. This size is required in order to calculate 
    'how many threads to be used to download a file. Calcuated by:
    'File size div by ChunkSize(basic)
    '
    Public ReadOnly Property ChunkSize As Integer
        Get
            Dim Factor As Integer
            Dim strValue As String = "64K"
            Dim S As String

            If strValue.Trim.Length = 0 Then Throw New Exception("Chunk size should be specified.")

            Factor = 1
            If strValue.EndsWith("K") Then Factor = 1024
            If strValue.EndsWith("M") Then Factor = 1024 * 1024
            ' A trailing B, K or M is stripped before parsing. A bare number uses a factor of 1.
            S = strValue.Substring(strValue.Length - 1)
            If S = "B" OrElse S = "K" OrElse S = "M" Then strValue = strValue.Remove(strValue.Length - 1)

            ' Example: "64K" gives 64 * 1024 = 65536 bytes.
            Return Convert.ToInt32(strValue) * Factor
        End Get
    End Property

    '
    'ChunkCount: Number of chunks is required in order to calculate 
    'how many threads to be used to download a file. Calcuated by:
    'File size / ChunkSize(basic)
    '
    Public ReadOnly Property ChunkCount As Integer
        Get
            ' Returns 0 when the zip is not in the server's file list, so no chunk is queued.
            Dim FI As TFileInfo = Me.SelectedFile(FTargetDownloadFileID & ".zip")
            If FI Is Nothing Then Return 0
            ' Rounds up. A 200000-byte file at 65536 gives 3 full chunks plus a remainder of 3392,
            ' so 4 chunks.
            Dim N As Integer = FI.Size \ ChunkSize
            If FI.Size Mod ChunkSize <> 0 Then N = N + 1

            '===========update progress bar's Max property================
            FMyUI.pbarMaster.Properties.Maximum = N
            '------------------------------------------------------------

            AsyncOpsCount = N
            Return N
        End Get
    End Property

    Private Sub ShowSharedFolderContent(sFileName As String)

        Try
            Dim C As TFileInfo
            Try
                For Each C In SmartConnectionLib.Instance.SmartDynamicSQL.GetFileList
                    If C.FileName = sFileName Then
                        Dim sFName As String = C.FileName, sFSize As String = C.Size.ToString, sFType As String = C.TypeName
                        Dim [LI] As New ListViewItem(New String() {sFName, sFSize, sFType})
                        [LI].Tag = C
                        Exit For
                    End If
                Next
            Catch E As Exception
                MessageBox.Show("The following exception occured:" & vbLf & vbLf & E.Message)
            End Try
        Finally
        End Try
    End Sub

    '
    'SelectedFile: return selected file name or nothign if no file is currenlty
    '
    Default Public ReadOnly Property SelectedFile(sFileName As String) As TFileInfo
        Get
            Dim [LI] As ListViewItem = Nothing
            Dim C As TFileInfo
            Try
                For Each C In SmartConnectionLib.Instance.SmartDynamicSQL.GetFileList
                    If C.FileName = sFileName Then
                        Dim sFName As String = C.FileName, sFSize As String = C.Size.ToString, sFType As String = C.TypeName
                        [LI] = New ListViewItem(New String() {sFName, sFSize, sFType})
                        [LI].Tag = C
                        Exit For
                    End If
                Next
            Catch E As Exception
                MessageBox.Show("The following exception occured:" & vbLf & vbLf & E.Message)
            End Try
            ' Nothing means no exact name match or a failed list fetch. Each read fetches the
            ' whole file list again.
            If [LI] Is Nothing Then Return Nothing
            Return CType([LI].Tag, TFileInfo)
        End Get
    End Property

    '
    'AddToLog: interface with UI to write to log memo. Should be called by archor thread only
    'aIsAllJobDone: This is for all thread.
    'aIsPartJobDone: This is designated for only 1 thread.
    'aValue: log message.
    '
    Private Sub AddToLog(aValue As String, aIsPartJobDone As Boolean, aIsAllJobDone As Boolean)
        ' One step per finished chunk, matching the maximum set in ChunkCount.
        If aIsPartJobDone = True Then FMyUI.pbarMaster.Position += 1
        If aIsAllJobDone = True Then

        End If

    End Sub

    '
    'DownloadFilePart: download each chunk in its seperated thread. Thread is created by ThreadPool.QueueUserWorkItem method.
    'aState: object to be passed in.
    '
    Private Sub DownloadFilePart(ByVal aState As Object)
        Dim Result As Binary = Nothing
        Dim State As DownloadThreadState = CType(aState, DownloadThreadState)
        Dim StartTime As DateTime
        Dim EndTime As DateTime
        StartTime = DateTime.Now
        Dim tmpStr As String = String.Format("{0}: Downloading chunk#{1} has been started...", StartTime.ToString("HH:mm:ss:ffff"), State.ChunkNo)
        FMyUI.Invoke(New AddToLogCallback(AddressOf AddToLog), New Object() {tmpStr, False, False})

        Try
            ' ChunkNo is 1-based.
            Result = SmartConnectionLib.Instance.SmartDynamicSQL.DownloadFilePart(State.FileName, State.ChunkNo, State.ChunkSize)

            '
            'Move to position
            '
            Dim aBuffer(CInt(Result.Length - 1)) As Byte
            Result.Read(aBuffer, aBuffer.Length)
            SyncLock MyLock
                ' Chunks finish in any order, so each one seeks to its own offset. Example: chunk 3 of
                ' 65536 bytes starts at 131072. Seek and write share one lock, so no other thread can
                ' move the position between them.
                State.FileStream.Position = State.ChunkSize * (State.ChunkNo - 1)
                State.FileStream.Write(aBuffer, 0, aBuffer.Length)
            End SyncLock

            '
            'Save to file
            EndTime = DateTime.Now
            Dim TimeDiff As TimeSpan = EndTime - StartTime
            tmpStr = String.Format("{0}: Chunk #{1} was downloaded successfully, download takes {2} ms.", EndTime.ToString("HH:mm:ss:ffff"), State.ChunkNo, CLng(TimeDiff.TotalMilliseconds).ToString)
            FMyUI.Invoke(New AddToLogCallback(AddressOf AddToLog), New Object() {tmpStr, True, False})
        Catch ex As Exception
            ' A failed chunk is reported like the others and still counts down below, so the
            ' last worker closes the stream and no exception ends the process.
            FMyUI.Invoke(New AddToLogCallback(AddressOf AddToLog), New Object() {ex.Message, False, False})
        End Try

        ' Only the thread that brings the counter to zero goes on to flush and close the shared
        ' stream.
        If Interlocked.Decrement(AsyncOpsCount) > 0 Then Exit Sub

        AsyncOpsAreDoneEvent.Set()  'All chunks were downloaded...
        '===================Close file================================================
        State.FileStream.Flush()
        State.FileStream.Close()
        '---------------------------------------------------------------------------
        FMyUI.Invoke(New AddToLogCallback(AddressOf AddToLog), New Object() {"Done.", False, True})

    End Sub


    '
    'StartDownloadFile: based on File ID and target directory will start download large file.
    '
    Private Sub StartDownloadFile()

        Dim FI As TFileInfo = Me.SelectedFile(FTargetDownloadFileID & ".zip")
        If FI Is Nothing Then Exit Sub
        Dim TargetFileName As String = FI.FileName
        Dim TargetDirectory As String = My.Application.Info.DirectoryPath & "\Download"
        If Not System.IO.Directory.Exists(TargetDirectory) Then System.IO.Directory.CreateDirectory(TargetDirectory)
        ' FileMode.Create truncates any earlier file of the same name.
        Dim TargetStream As New System.IO.FileStream(TargetDirectory & "\" & TargetFileName, System.IO.FileMode.Create, System.IO.FileAccess.Write)
        ' This cap applies to the whole process. It is ignored when 10 is below the processor
        ' count.
        System.Threading.ThreadPool.SetMaxThreads(10, 512)
        ' Read once before queuing, because the getter resets AsyncOpsCount and the bar maximum.
        Dim tmpChunkCount As Integer = Me.ChunkCount
        ' With no chunk to queue, no worker would close the stream.
        If tmpChunkCount = 0 Then TargetStream.Close()
        For I As Integer = 1 To tmpChunkCount
            ' Every chunk writes to the same TargetStream.
            ThreadPool.QueueUserWorkItem(AddressOf DownloadFilePart, New DownloadThreadState(String.Empty, TargetFileName, TargetDirectory, TargetStream, Me.ChunkSize, I))
        Next
    End Sub
#End Region


    Public Sub SynchronizeData(pbarMaster As DevExpress.XtraEditors.ProgressBarControl, ByRef eRscMaster As SmartAccErrMsgList)

        ' First Step --> Zip Process
        Dim strSessionID As String = System.Guid.NewGuid.ToString()
        Dim strCompanyID As String = GetCompanyID()

        If IsFreshDownloadAll Then
            ' Removes barcode rows with no AcStockCompany row for the same company, stock and UOM.
            Dim lSqlCmdDeleteError As New SmartBranchCommand("Delete a From AcStockBarcode a Where Not Exists(Select 1 From AcStockCompany b Where a.AcCompanyID=b.AcCompanyID And a.AcStockID=b.AcStockID And a.AcStockUOMID=b.AcStockUOMID)")
            lSqlCmdDeleteError.ExecuteNonQueryCommand(eRscMaster)
        End If

        Dim lCmd As New SmartCommand("Exec pfSyncSubCompAcStockBarcodeSelect @AcClientSocketID#s, @SessionID#s, @AcCompanyID#s, @IsUpdateOnly#s")
        lCmd.SetParameter("AcClientSocketID", AcClientSocketID, True)
        lCmd.SetParameter("SessionID", strSessionID, True)
        lCmd.SetParameter("AcCompanyID", strCompanyID, True)

        If IsFreshDownloadAll Then
            lCmd.SetParameter("IsUpdateOnly", "N", True)
        Else
            lCmd.SetParameter("IsUpdateOnly", "Y", True)
        End If

        ' The server has already received "N" for a fresh download. Clearing the flag means the
        ' row-by-row branch below always runs, and this instance stays in update mode for later
        ' calls.
        IsFreshDownloadAll = False ''Turn Off - no longer applicable.

        If IsFreshDownloadAll Then
            '' Skip this part here. Currently by Phase Download..

        Else
            dtServerData = lCmd.ExecuteDataTable(eRscMaster)
            pbarMaster.Position = 0
            pbarMaster.Properties.Maximum = dtServerData.Rows.Count

            SmartFileLogger.Instance.WriteToLog("Start (" + dtServerData.Rows.Count.ToString + " records)", "Stock Barcode Download")

            For Each lDataRow As DataRow In dtServerData.Rows

                Dim lSqlCmd As New SmartBranchCommand("EXEC dbo.pfSyncSubCompAcStockBarcodeAddNewUpdateExists @AcStockBarcodeID#s,@AcCompanyID#s,@AcStockID#s,@AcStockUOMID#s,@Barcode#s,@CreateBy#s,@CreateDate#t,@EditBy#s,@EditDate#t,@Stamp#s")
                lSqlCmd.SetParameter("AcStockBarcodeID", lDataRow("AcStockBarcodeID").ToString, True)
                ' Every row is stored under the branch connection's company, not the company in
                ' the server row.
                lSqlCmd.SetParameter("AcCompanyID", SmartClientEmbeddedDB.Instance.BranchConnection.AcCompanyID, True)
                lSqlCmd.SetParameter("AcStockID", lDataRow("AcStockID").ToString, True)
                lSqlCmd.SetParameter("AcStockUOMID", lDataRow("AcStockUOMID").ToString, True)
                lSqlCmd.SetParameter("Barcode", lDataRow("Barcode").ToString, True)
                lSqlCmd.SetParameter("CreateBy", lDataRow("CreateBy").ToString, True)
                lSqlCmd.SetParameter("CreateDate", lDataRow("CreateDate").ToString, True)
                lSqlCmd.SetParameter("EditBy", lDataRow("EditBy").ToString, True)
                lSqlCmd.SetParameter("EditDate", lDataRow("EditDate").ToString, True)
                lSqlCmd.SetParameter("Stamp", lDataRow("Stamp").ToString, True)
                lSqlCmd.ExecuteNonQueryCommand(eRscMaster)

            Next
        End If

        ' The bar shows full even when there were no rows.
        pbarMaster.Position = pbarMaster.Properties.Maximum

        ' eRscMaster is shared with the delete and the select above, so their errors appear in
        ' this log too.
        If eRscMaster.Count > 0 Then
            SmartFileLogger.Instance.WriteToLog("End" + vbCrLf + eRscMaster.Text, "Stock Barcode Download")
        Else
            SmartFileLogger.Instance.WriteToLog("End", "Stock Barcode Download")
        End If

    End Sub

End Class
