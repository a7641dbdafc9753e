' Copies this company's stock POS images from the server into the branch database, and also holds
' a path that downloads a server zip file in parallel chunks. SynchronizeData has
' PopulateStockList load the barcodes to send and add an IsSync marker column. It then turns
' batches of unmarked barcodes into IN-list queries, and UpdateOnly writes the returned rows to
' the branch. StartDownloadFile reads ChunkCount, which also sets the shared countdown, then
' queues one DownloadFilePart per chunk on the thread pool; the workers write into one shared
' stream and the last to count down closes it.
Imports System.Threading
Imports System.Data.SqlClient
Imports SmartIMSSubCompClientSocket.SmartIMSLibrary
Imports System.Text
Imports RemObjects.SDK.Types

''' <summary>
''' State for one chunk, handed to the thread pool; every chunk of a file carries the same
''' FileStream, so writes to it are serialized by MyLock.
''' </summary>
Friend Class DownloadThreadState
    Public Sub New(aTargetUrl As String, aFileName As String, aDownloadFolder As String, aFileStream As System.IO.FileStream, aChunkSize As Integer, aChunkNo As Integer)
        TargetUrl = aTargetUrl
        FileName = aFileName
        FileStream = aFileStream
        ChunkSize = aChunkSize
        ChunkNo = aChunkNo
        DownloadFolder = aDownloadFolder
    End Sub
    Public TargetUrl As String
    Public FileName As String
    Public DownloadFolder As String
    Public FileStream As System.IO.FileStream
    Public ChunkSize As Integer
    Public ChunkNo As Integer
End Class

Public Class SyncIMSStockImage
    Inherits SmartSync

    Private FTargetDownloadFileID As String = "StockImage-" & System.Guid.NewGuid.ToString
    Private FTargetDownloadDirectory As String = My.Application.Info.DirectoryPath & "\Download\"
    Private FMyUI As ics80030SyncSubCompStockImage
    Private dtStockList As New DataTable
    ''' <summary>
    ''' The lock, the chunk countdown and the done event are Shared, so they belong to the class
    ''' rather than to a single download.
    ''' </summary>
    Private Shared MyLock As New Object
    Private Shared AsyncOpsCount As Integer = 0
    Private AcCompanyID As String = GetCompanyID()
    Private Shared AsyncOpsAreDoneEvent As AutoResetEvent = New AutoResetEvent(False) ' signals when all of our asynchronous read operations are complete

    Public Sub New(ByVal DownloadAll As Boolean)
        IsFreshDownloadAll = DownloadAll
    End Sub

    ''' <summary>
    ''' Parses a size text with an optional B, K or M suffix into bytes: "64K" picks multiplier
    ''' 1024, loses its suffix to become "64", and yields 65536; a text with no suffix is converted
    ''' whole with multiplier 1.
    ''' </summary>
    Public ReadOnly Property ChunkSize As Integer
        Get
            Dim ChunkSizeText As String = "64K"

            If ChunkSizeText.Trim.Length = 0 Then
                Throw New System.Exception("Chunk size should be specified.")
            End If

            Dim Multiplier As Integer = 1
            If ChunkSizeText.EndsWith("K") Then Multiplier = 1024
            If ChunkSizeText.EndsWith("M") Then Multiplier = 1048576

            Dim SizeUnit As String = ChunkSizeText.Substring(ChunkSizeText.Length - 1)
            If SizeUnit = "B" OrElse SizeUnit = "K" OrElse SizeUnit = "M" Then
                ChunkSizeText = ChunkSizeText.Remove(ChunkSizeText.Length - 1)
            End If

            Return (Convert.ToInt32(ChunkSizeText) * Multiplier)
        End Get
    End Property

    ''' <summary>
    ''' Rounds the file size up to whole chunks: 150000 bytes at 65536 gives 2 with remainder 18928,
    ''' so 3. Reading it also sets the bar maximum and resets the shared countdown, so it must be
    ''' read once, before any worker starts; a missing file returns 0 and changes neither.
    ''' </summary>
    Public ReadOnly Property ChunkCount As Integer
        Get
            Dim File As TFileInfo = Me.SelectedFile(FTargetDownloadFileID & ".zip")
            If File Is Nothing Then
                Return 0
            Else
                Dim ReturnVal As Integer = File.Size \ ChunkSize
                If File.Size Mod ChunkSize <> 0 Then
                    ReturnVal += 1
                End If
                FMyUI.pbarMaster.Properties.Maximum = ReturnVal
                AsyncOpsCount = ReturnVal
                Return ReturnVal
            End If
        End Get
    End Property

    Private Sub ShowSharedFolderContent(sFileName As String)
        Try
            Dim CurFileInfoView As TFileInfo

            Dim FileList As TFileInfo() = SmartConnectionLib.Instance.SmartDynamicSQL.GetFileList()

            For Each item In FileList
                CurFileInfoView = item
                If CurFileInfoView.FileName = sFileName Then
                    Dim Cols() As String = {CurFileInfoView.FileName, CurFileInfoView.Size.ToString(), CurFileInfoView.TypeName}
                    Dim lvItm As New ListViewItem(Cols)
                    lvItm.Tag = CurFileInfoView
                    Exit For
                End If
            Next
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("The following exception occured:" + vbLf + vbLf + ex.Message)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Default indexer that fetches the whole server file list on each call and returns the first
    ''' entry with an equal FileName, carried through a list-view item's Tag. No match, or an
    ''' exception (shown in a message box), gives Nothing.
    ''' </summary>
    Default Public ReadOnly Property SelectedFile(sFileName As String) As TFileInfo
        Get
            Dim lvItm As ListViewItem = Nothing
            Try
                Dim CurFileInfoView As TFileInfo

                Dim FileList As TFileInfo() = SmartConnectionLib.Instance.SmartDynamicSQL.GetFileList()

                For Each item In FileList
                    CurFileInfoView = item
                    If CurFileInfoView.FileName = sFileName Then
                        Dim Cols() As String = {CurFileInfoView.FileName, CurFileInfoView.Size.ToString(), CurFileInfoView.TypeName}
                        lvItm = New ListViewItem(Cols)
                        lvItm.Tag = CurFileInfoView
                        Exit For
                    End If
                Next
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show("The following exception occured:" + vbLf + vbLf + ex.Message)
            End Try

            If lvItm Is Nothing Then
                Return Nothing
            Else
                Return DirectCast(lvItm.Tag, TFileInfo)
            End If
        End Get
    End Property

    Private Delegate Sub AddToLogCallback(ByVal aValue As String, aIsPartJobDone As Boolean, aIsAllJobDone As Boolean)

    ''' <summary>
    ''' Must run on the UI thread, so workers reach it through FMyUI.Invoke; only a finished chunk
    ''' moves the progress bar, by one step.
    ''' </summary>
    Private Sub AddToLog(ByVal aValue As String, aIsPartJobDone As Boolean, aIsAllJobDone As Boolean)
        If aIsPartJobDone Then
            FMyUI.pbarMaster.Position += 1
        End If
        If aIsAllJobDone Then
        End If
    End Sub

    ''' <summary>
    ''' Runs on a pool thread for one chunk; each Invoke blocks until the UI thread has run
    ''' AddToLog.
    ''' </summary>
    Private Sub DownloadFilePart(aState As Object)
        Dim LogMessage As String

        Dim aStateData As DownloadThreadState = CType(aState, DownloadThreadState)
        Dim MyImage As Binary = Nothing
        Dim sTime As DateTime = DateTime.Now
        LogMessage = System.String.Format("{0}: Downloading chunk#{1} has been started...", sTime.ToString("HH:mm:ss:ffff"), aStateData.ChunkNo)
        FMyUI.Invoke(New AddToLogCallback(AddressOf AddToLog), LogMessage, False, False)
        Try
            MyImage = SmartConnectionLib.Instance.SmartDynamicSQL.DownloadFilePart(aStateData.FileName, aStateData.ChunkNo, aStateData.ChunkSize)

            ' VB array bounds are upper indexes, hence Length - 1 for an array of exactly Length
            ' bytes.
            Dim byteArray(CInt(MyImage.Length - 1)) As Byte
            MyImage.Read(byteArray, byteArray.Length)
            SyncLock MyLock
                ' Chunk N starts at ChunkSize*(N-1), so with 65536 bytes chunk 3 lands at 131072.
                ' Seeking and writing stay under one lock so another worker cannot move the shared
                ' position in between.
                aStateData.FileStream.Position = (aStateData.ChunkSize * (aStateData.ChunkNo - 1))
                aStateData.FileStream.Write(byteArray, 0, byteArray.Length)
            End SyncLock
            Dim eTime As DateTime = DateTime.Now
            Dim tDifference As TimeSpan = eTime - sTime
            LogMessage = System.String.Format("{0}: Chunk #{1} was downloaded successfully, download takes {2} ms.", eTime.ToString("HH:mm:ss:ffff"), aStateData.ChunkNo, CLng(tDifference.TotalMilliseconds).ToString())
            FMyUI.Invoke(New AddToLogCallback(AddressOf AddToLog), LogMessage, True, False)
        Catch ex As Exception
            ' A failed chunk is reported like the others and still counts down below, so the
            ' last worker closes the stream and no exception ends the process.
            FMyUI.Invoke(New AddToLogCallback(AddressOf AddToLog), ex.Message, False, False)
        End Try
        ' Decrement returns the new value: with 3 chunks the workers see 2, 1 and 0, and only the
        ' one that reaches 0 goes on to signal and close.
        If Interlocked.Decrement(AsyncOpsCount) > 0 Then Return

        ' Signal the main thread that last of asynchronous operations are done.
        AsyncOpsAreDoneEvent.Set()
        ' Every worker has written and decremented before the count reaches 0, so closing here
        ' cannot cut off a pending write.
        aStateData.FileStream.Flush()
        aStateData.FileStream.Close()
        FMyUI.Invoke(New AddToLogCallback(AddressOf AddToLog), "Done.", False, True)
    End Sub

    Private Sub StartDownloadFile()
        Dim File As TFileInfo = Me.SelectedFile(FTargetDownloadFileID & ".zip")
        If File Is Nothing Then Exit Sub
        Dim FileName As String = File.FileName

        Dim DownloadFolder As String = My.Application.Info.DirectoryPath & "\Download"
        If Not System.IO.Directory.Exists(DownloadFolder) Then System.IO.Directory.CreateDirectory(DownloadFolder)

        ' FileMode.Create truncates any existing file of the same name; the stream stays open
        ' after this method returns and is closed by the last worker.
        Dim TargetFile As New System.IO.FileStream(DownloadFolder & "\" & FileName, IO.FileMode.Create, IO.FileAccess.Write)

        ' Caps the pool's worker threads process-wide, which also limits how many chunks download
        ' at once.
        ThreadPool.SetMaxThreads(10, 512)

        Dim ChunkCount As Integer = Me.ChunkCount
        ' With no chunk to queue, no worker would close the stream.
        If ChunkCount = 0 Then TargetFile.Close()
        For ChunkNo As Integer = 1 To ChunkCount
            Dim MyThreadState As New DownloadThreadState(String.Empty, FileName, DownloadFolder, TargetFile, Me.ChunkSize, ChunkNo)
            ThreadPool.QueueUserWorkItem(AddressOf DownloadFilePart, MyThreadState)
        Next
    End Sub

    ''' <summary>
    ''' Works through the stock list in batches of DownloadBatchLimit barcodes, and RowCount only
    ''' counts the passes down. With 250 rows and a limit of 100 it goes 150, 50, -50, which gives
    ''' three batches, the last one flagged as final.
    ''' </summary>
    Public Sub SynchronizeData(ByVal pbarMaster As DevExpress.XtraEditors.ProgressBarControl, ByRef eRscMaster As SmartAccErrMsgList)
        Dim BatchSQLCommand As New StringBuilder
        Dim DownloadBatchLimit As Integer = CInt(SmartClientEmbeddedDB.Instance.ImageDownloadRowPerBatch)
        Dim UpdateBatchLimit As Integer = CInt(SmartClientEmbeddedDB.Instance.ImageUpdateRowPerBatch)

        PopulateStockList(eRscMaster, IsFreshDownloadAll)

        pbarMaster.Position = 0
        pbarMaster.Properties.Maximum = dtStockList.Rows.Count
        Dim RowCount As Integer = dtStockList.Rows.Count
        While RowCount > 0
            RowCount -= DownloadBatchLimit
            ' Only rows not yet marked are picked, so each pass takes the next unsent barcodes.
            Dim Rows() As DataRow = dtStockList.Select("IsSync Is Null")

            BatchSQLCommand.Length = 0
            ' Only this company's stocks, as in the list above: another company's stock may share
            ' a barcode.
            Dim CompanyCommand As New SmartCommand("Select b.AcCompanyID,b.AcStockID,b.AcStockUOMID,b.ImageDisplay,b.CreateBy,b.CreateDate,b.EditBy From AcStockCompany a Join AcStockPOSImage b On a.AcCompanyID=b.AcCompanyID And a.AcStockID=b.AcStockID And a.AcStockUOMID=b.AcStockUOMID Where a.AcCompanyID=@AcCompanyID#s And a.StockBarcode In(")
            CompanyCommand.SetParameter("AcCompanyID", AcCompanyID, True)
            BatchSQLCommand.Append(CompanyCommand.GenerateScript(CompanyCommand.SQL))
            Dim SyncRowCount As Integer = 0
            For Each drStock As DataRow In Rows
                If SyncRowCount >= DownloadBatchLimit Then Exit For

                Dim SQLCommand As New SmartCommand("@StockBarcode#s")
                SQLCommand.SetParameter("StockBarcode", drStock("StockBarcode").ToString, True)

                ' Every barcode is followed by a comma, and the closing '' below gives the last
                ' comma a value, so the list reads In(<b1>,<b2>,'') and an empty batch reads
                ' In('').
                BatchSQLCommand.Append(SQLCommand.GenerateScript(SQLCommand.SQL & ","))

                ' Rows are marked before their batch runs, so a batch that fails is not retried in
                ' this run.
                drStock.BeginEdit()
                drStock("IsSync") = "Y"
                drStock.EndEdit()

                SyncRowCount += 1
            Next
            BatchSQLCommand.Append("'')")
            UpdateOnly(pbarMaster, eRscMaster, BatchSQLCommand.ToString(), RowCount <= 0)
        End While
    End Sub

    ''' <summary>
    ''' Runs one batch query and writes each returned image into the branch through an add-or-update
    ''' procedure. Only the final batch resets and drives the progress bar, up to that batch's row
    ''' count.
    ''' </summary>
    Private Sub UpdateOnly(ByVal pbarMaster As DevExpress.XtraEditors.ProgressBarControl, ByRef eRscMaster As SmartAccErrMsgList, ByVal SQLString As String, IsFinalBatch As Boolean)
        Dim imgSQLCommand As String = ""
        Try
            Dim SQLCommand As New SmartCommand(SQLString)
            dtServerData = SQLCommand.ExecuteDataTable(eRscMaster)
            If IsFinalBatch Then
                pbarMaster.Position = 0
                pbarMaster.Properties.Maximum = dtServerData.Rows.Count
            End If

            For Each drw As DataRow In dtServerData.Rows
                If IsFinalBatch Then
                    pbarMaster.Position += 1
                    Application.DoEvents()
                End If

                ' The image goes in as a hex literal after the EditBy parameter's comma: the bytes
                ' {10, 255} give "0A-FF", then "0x0AFF".
                imgSQLCommand = System.BitConverter.ToString(CType(drw("ImageDisplay"), Byte()))
                imgSQLCommand = "0x" & imgSQLCommand.Replace("-", "")

                Dim strSQLString As New System.Text.StringBuilder
                strSQLString.AppendLine("Exec pfSyncSubCompAcStockPOSImageAddNewUpdateExists @AcCompanyID#s,@AcStockID#s,@AcStockUOMID#s,@CreateBy#s,@CreateDate#t,@EditBy#s,")
                strSQLString.AppendLine(imgSQLCommand)

                Dim InsUpdSQLCommand As New SmartBranchCommand(strSQLString.ToString)
                With InsUpdSQLCommand
                    ' The company ID comes from the branch connection, not from the server row.
                    .SetParameter("AcCompanyID", SmartClientEmbeddedDB.Instance.BranchConnection.AcCompanyID, True)
                    .SetParameter("AcStockID", drw("AcStockID").ToString, True)
                    .SetParameter("AcStockUOMID", drw("AcStockUOMID").ToString, True)
                    .SetParameter("CreateBy", drw("CreateBy").ToString, True)
                    .SetParameter("CreateDate", drw("CreateDate"))
                    .SetParameter("EditBy", drw("EditBy").ToString, True)
                    .ExecuteNonQueryCommand(eRscMaster)
                End With
            Next
        Catch ex As Exception
            ' Any error, including a null ImageDisplay failing the Byte() cast, skips the rest of
            ' the batch and fills the bar.
            eRscMaster.Add(ex.ToString)
            pbarMaster.Position = pbarMaster.Properties.Maximum
        Finally
            If IsFinalBatch Then
                pbarMaster.Position = pbarMaster.Properties.Maximum
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Loads the barcodes of this company's stocks that have a POS image, and when not downloading
    ''' all, only those whose image was edited on or after the last image sync date. The IsSync
    ''' column is added to the fetched table so SynchronizeData can mark rows as batched.
    ''' </summary>
    Private Sub PopulateStockList(ByRef eRscMaster As SmartAccErrMsgList, IsDownloadAll As Boolean)
        dtStockList.Clear()
        Dim SQLCommand As SmartCommand
        Dim strSQL As String = ""
        If IsDownloadAll Then
            strSQL = "SELECT a.StockBarcode FROM AcStockCompany a JOIN AcStockPOSImage img ON img.AcCompanyID=a.AcCompanyID AND img.AcStockID=a.AcStockID AND img.AcStockUOMID=a.AcStockUOMID WHERE a.AcCompanyID=@AcCompanyID#s"
        Else
            strSQL = "SELECT a.StockBarcode FROM AcStockCompany a JOIN AcStockPOSImage img ON img.AcCompanyID=a.AcCompanyID AND img.AcStockID=a.AcStockID AND img.AcStockUOMID=a.AcStockUOMID WHERE a.AcCompanyID=@AcCompanyID#s And img.EditDate>=@LastSyncDate#t"
        End If
        SQLCommand = New SmartCommand(strSQL)

        SQLCommand.SetParameter("AcCompanyID", AcCompanyID, True)
        If Not IsDownloadAll Then
            SQLCommand.SetParameter("LastSyncDate", GetLastSyncDateByType(SmartSyncControl.AcClientSocketSyncIDEnum.StockImage))
        End If

        dtStockList = SQLCommand.ExecuteDataTable(eRscMaster)
        If Not dtStockList.Columns.Contains("IsSync") Then dtStockList.Columns.Add("IsSync", GetType(System.String))
    End Sub

    Private Sub FreshDownload(ByVal pbarMaster As DevExpress.XtraEditors.ProgressBarControl, ByRef eRscMaster As SmartAccErrMsgList, ByVal SQLString As String, IsFinalBatch As Boolean)
    End Sub

End Class
