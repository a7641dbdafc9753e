' Copies stock location rows from a server into a branch database, either as a full download or as
' a daily update. SynchronizeData is the entry point. On the full path the server compresses query
' output into a zip named from a session GUID. That zip is downloaded whole, its XML is
' bulk-copied into a staging table, a download-all procedure runs, and then the session's staging
' rows and files are removed. A separate chunked path has StartDownloadFile queue one thread-pool
' worker per chunk. Each worker writes its chunk at its offset in one shared FileStream under a
' shared lock, and the shared counter set by ChunkCount lets the last worker close the stream.
Imports SmartAccLibrary
Imports System.IO
Imports System.Threading
Imports DevExpress.XtraEditors
Imports ComponentSoft.Compression
Imports DevExpress.XtraEditors.Controls
Imports ComponentSoft.IO
Public Class SyncIMSStockLocation
    Inherits SmartSync
    ''' <summary>
    ''' Each instance starts with its own GUID-based ID. SynchronizeData replaces it with
    ''' "StockLoc-" plus its session ID before the full download, and ChunkCount and
    ''' StartDownloadFile look the file up by this ID with ".zip" appended.
    ''' </summary>
    Private FTargetDownloadFileID As String = "StockLoc-" & System.Guid.NewGuid().ToString()
    ''' <summary>
    ''' The trailing backslash matters because paths below are built by appending the file ID
    ''' directly to this directory.
    ''' </summary>
    Private FTargetDownloadDirectory As String = My.Application.Info.DirectoryPath & "\Download\"

    ''' <summary>
    ''' This is the form whose pbarMaster shows chunk progress and whose Invoke moves worker-thread
    ''' log calls onto the UI thread.
    ''' </summary>
    Private FMyUI As ics80010SyncSubCompStock
    ''' <summary>
    ''' DownloadAll picks the full download branch in SynchronizeData; when it is False the daily
    ''' update runs with IsUpdateOnly set to "Y".
    ''' </summary>
    Public Sub New(DownloadAll As Boolean, ByRef myUI As ics80010SyncSubCompStock)
        IsFreshDownloadAll = DownloadAll
        FMyUI = myUI
    End Sub
    ''' <summary>
    ''' The size text is parsed on every read: one trailing unit letter is stripped and the number
    ''' is multiplied. "64K" gives 64 * 1024 = 65536 bytes, "2M" gives 2097152, and "B" or no suffix
    ''' uses multiplier 1.
    ''' </summary>
    Public ReadOnly Property ChunkSize As Integer
        Get
            ' We use 64K chunks by default.
            ' Modify this if you need different chunk size
            Dim ChunkSizeText As String = "64K"

            ' Blank text is rejected before any parsing is tried.
            If ChunkSizeText.Trim().Length = 0 Then
                Throw New Exception("Chunk size should be specified.")
            Else
                Dim Multiplier As Integer = 1
                If ChunkSizeText.EndsWith("K") Then Multiplier = 1024
                If ChunkSizeText.EndsWith("M") Then Multiplier = 1024 * 1024

                ' Only a final B, K or M is removed. Any other trailing letter stays in the text,
                ' so Convert.ToInt32 throws on it.
                Dim SizeUnit = ChunkSizeText.Substring(ChunkSizeText.Length - 1)
                Select Case SizeUnit
                    Case "B", "K", "M"
                        ChunkSizeText = ChunkSizeText.Remove(ChunkSizeText.Length - 1)
                End Select

                Return Convert.ToInt32(ChunkSizeText) * Multiplier
            End If

        End Get
    End Property

    ''' <summary>
    ''' The count rounds up to whole chunks. Reading it also sets the progress bar maximum and
    ''' resets the shared AsyncOpsCount, which the workers count down. When the server list has no
    ''' such file it returns 0 and changes neither.
    ''' </summary>
    Public ReadOnly Property ChunkCount As Integer
        Get
            Dim File As SmartIMSLibrary.TFileInfo = SelectedFile(FTargetDownloadFileID & ".zip")
            If File Is Nothing Then
                Return 0
            Else
                ' This is integer division. For example, 150000 bytes \ 65536 gives 2, the
                ' remainder of 18928 adds one more, and the result is 3 chunks.
                Dim Result As Integer = File.Size \ ChunkSize

                If File.Size Mod ChunkSize <> 0 Then
                    Result = Result + 1
                End If

                FMyUI.pbarMaster.Properties.Maximum = Result
                AsyncOpsCount = Result
                Return Result
            End If
        End Get
    End Property

    ''' <summary>
    ''' The first server entry whose name equals sFileName is wrapped in a ListViewItem. Any
    ''' exception is shown in a message box instead of being passed to the caller.
    ''' </summary>
    Private Sub ShowSharedFolderContent(ByVal sFileName As String)
        Try
            Dim FileInfo As SmartIMSLibrary.TFileInfo
            Dim FileName As String
            Dim FileSize As String
            Dim FileType As String

            ' Get the list of files. This are SmartIMSLibrary.TFileInfo objects
            Dim files As SmartIMSLibrary.TFileInfo() = SmartConnectionLib.Instance.SmartDynamicSQL.GetFileList()
            For Each FileInfo In files
                ' Create a ListViewItem from each file info
                If (FileInfo.FileName = sFileName) Then
                    FileName = FileInfo.FileName
                    FileSize = FileInfo.Size.ToString()
                    FileType = FileInfo.TypeName
                    Dim item As New ListViewItem(New String() {FileName, FileSize, FileType})
                    item.Tag = FileInfo

                    Exit For
                End If
            Next

        Catch ex As Exception
            MessageBox.Show("The following exception occured:" & vbLf & vbLf & ex.Message)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Each read fetches the whole file list from the server and returns the first entry with
    ''' exactly this name. It returns Nothing when nothing matches or when listing fails, and a
    ''' failure is reported in a message box, not thrown. The ListViewItem only carries the
    ''' TFileInfo through its Tag.
    ''' </summary>
    Default Public ReadOnly Property SelectedFile(ByVal sFileName As String) As SmartIMSLibrary.TFileInfo
        Get
            Dim Result As ListViewItem = Nothing
            Try
                Dim FileInfo As SmartIMSLibrary.TFileInfo
                Dim FileName As String
                Dim FileSize As String
                Dim FileType As String


                ' Get the list of files. This are SmartIMSLibrary.TFileInfo objects
                Dim files As SmartIMSLibrary.TFileInfo() = SmartConnectionLib.Instance.SmartDynamicSQL.GetFileList()
                For Each FileInfo In files
                    ' Create a ListViewItem from each file info
                    If (FileInfo.FileName = sFileName) Then
                        FileName = FileInfo.FileName
                        FileSize = FileInfo.Size.ToString()
                        FileType = FileInfo.TypeName
                        Result = New ListViewItem(New String() {FileName, FileSize, FileType})
                        Result.Tag = FileInfo

                        Exit For
                    End If
                Next

            Catch ex As Exception
                MessageBox.Show("The following exception occured:" & vbLf & vbLf & ex.Message)
            End Try

            If Result Is Nothing Then
                Return Nothing
            Else
                ' We should return the TFileInfo object based on this listview item
                Return DirectCast(Result.Tag, SmartIMSLibrary.TFileInfo)
            End If
        End Get
    End Property

    ''' <summary>
    ''' This delegate matches AddToLog so that workers can pass it to FMyUI.Invoke and run it on the
    ''' UI thread.
    ''' </summary>
    Private Delegate Sub AddToLogCallback(ByVal aValue As String, ByVal aIsPartJobDone As Boolean, ByVal aIsAllJobDone As Boolean)
    ''' <summary>
    ''' It runs on the UI thread and moves the progress bar forward by one for each chunk reported
    ''' as finished.
    ''' </summary>
    Private Sub AddToLog(ByVal aValue As String, ByVal aIsPartJobDone As Boolean, ByVal aIsAllJobDone As Boolean)
        If aIsPartJobDone = True Then
            FMyUI.pbarMaster.Position += 1
        End If

        If aIsAllJobDone = True Then
        End If

    End Sub

    ''' <summary>
    ''' The lock is shared by all instances, so the seek-and-write pair for one chunk is never
    ''' interleaved with another chunk's pair.
    ''' </summary>
    Private Shared MyLock As New Object()

    ''' <summary>
    ''' This counts chunks not yet finished. ChunkCount sets it, and each worker decrements it
    ''' exactly once, whether its chunk succeeded or failed.
    ''' </summary>
    Private Shared AsyncOpsCount As Integer = 0

    ''' <summary>
    ''' The last worker signals this event. As an AutoResetEvent it releases one waiting thread and
    ''' then resets itself.
    ''' </summary>
    Private Shared AsyncOpsAreDoneEvent As New AutoResetEvent(False)

    ''' <summary>
    ''' This runs on a thread-pool thread, one call per chunk. aState must be a DownloadThreadState.
    ''' </summary>
    Private Sub DownloadFilePart(ByVal aState As Object)

        Dim DownloadState As DownloadThreadState = DirectCast(aState, DownloadThreadState)
        Dim ResultStream As RemObjects.SDK.Types.Binary = Nothing

        Dim StartTime As DateTime = Date.Now()
        Dim DoneTime As DateTime
        Dim TimeDiff As TimeSpan

        ' Nofity the GUI for the progress
        Dim CurrentMsgValue As String = String.Format("{0}: Downloading chunk#{1} has been started...", StartTime.ToString("HH:mm:ss:ffff"), DownloadState.ChunkNo)
        FMyUI.Invoke(New AddToLogCallback(AddressOf AddToLog), CurrentMsgValue, False, False)

        Try
            ' ChunkNo is 1-based, matching the loop in StartDownloadFile.
            ResultStream = SmartConnectionLib.Instance.SmartDynamicSQL.DownloadFilePart(DownloadState.FileName, DownloadState.ChunkNo, DownloadState.ChunkSize)

            ' Read from the stream 
            Dim buf As Byte() = New Byte(CInt(ResultStream.Length - 1)) {}
            ResultStream.Read(buf, buf.Length)
            SyncLock MyLock
                ' Move to the correct position in the file where the chunk should be saved
                DownloadState.FileStream.Position = DownloadState.ChunkSize * (DownloadState.ChunkNo - 1)
                ' and write the data to the file
                DownloadState.FileStream.Write(buf, 0, buf.Length)
            End SyncLock

            DoneTime = Date.Now()
            TimeDiff = DoneTime - StartTime

            CurrentMsgValue = String.Format("{0}: Chunk #{1} was downloaded successfully, download takes {2} ms.", DoneTime.ToString("HH:mm:ss:ffff"), DownloadState.ChunkNo, CLng(TimeDiff.TotalMilliseconds).ToString())
            FMyUI.Invoke(New AddToLogCallback(AddressOf AddToLog), CurrentMsgValue, True, False)
        Catch ex As Exception
            ' A failed chunk is reported like the others and still counts down below, so the
            ' last worker closes the stream and no exception ends the process.
            FMyUI.Invoke(New AddToLogCallback(AddressOf AddToLog), ex.Message, False, False)
        End Try

        ' Interlocked.Decrement is atomic. Because the counter starts at the number of queued
        ' chunks, exactly one worker sees zero and does the closing work.
        If Interlocked.Decrement(AsyncOpsCount) > 0 Then
            ' nothing
        Else
            ' This is last async operation done
            ' Set the event so that the main thread can continue 
            AsyncOpsAreDoneEvent.[Set]()

            ' Close the stream
            DownloadState.FileStream.Flush()
            DownloadState.FileStream.Close()

            FMyUI.Invoke(New AddToLogCallback(AddressOf AddToLog), "Done.", False, True)
        End If
    End Sub

    ''' <summary>
    ''' This creates the Download folder if needed, opens a new local file, and queues one worker
    ''' per chunk without waiting for them.
    ''' </summary>
    Private Sub StartDownloadFile()

        ' Create the file session here
        ' For simplicity the code below returns the last available file
        Dim ActiveFileInfo As SmartIMSLibrary.TFileInfo = SelectedFile(FTargetDownloadFileID & ".zip")

        If ActiveFileInfo Is Nothing Then
            ' Nothing to download. In a real application you should prevent that
        Else
            Dim FileName As String = ActiveFileInfo.FileName
            Dim DownloadDirectory As String = My.Application.Info.DirectoryPath & "\Download"
            If Not Directory.Exists(DownloadDirectory) Then
                Directory.CreateDirectory(DownloadDirectory)
            End If

            ' This stream is handed to every chunk worker and is closed by the last one.
            Dim FileStream As FileStream = New FileStream((DownloadDirectory & "\") + FileName, FileMode.Create, FileAccess.Write)

            ' Adjust maximum concurrent downloads here
            System.Threading.ThreadPool.SetMaxThreads(10, 512)

            ' Count chunks first
            Dim ChunksCount As Integer = ChunkCount
            ' With no chunk to queue, no worker would close the stream.
            If ChunksCount = 0 Then FileStream.Close()

            ' Queue all chunk downloads
            For I As Integer = 1 To ChunksCount
                ' Every state shares the same FileStream and carries its own 1-based chunk index
                ' and the current ChunkSize.
                Dim State As New DownloadThreadState("", FileName, DownloadDirectory, FileStream, ChunkSize, I)
                ' This will start download in background threads
                Threading.ThreadPool.QueueUserWorkItem(New Threading.WaitCallback(AddressOf DownloadFilePart), State)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Errors go into eRscMaster, not exceptions, and its contents decide the closing log entry.
    ''' </summary>
    Public Sub SynchronizeData(ByVal pbarMaster As ProgressBarControl, ByRef eRscMaster As SmartAccErrMsgList)
        Dim zSessionID As String = System.Guid.NewGuid.ToString
        Dim zAcCompanyID As String = GetCompanyID()

        ' The session ID links the server output file, the staging rows and the cleanup below.
        Dim mySQL As New SmartCommand("Exec pfSyncIMSAcStockLocationSelect @AcClientSocketID#s, @SessionID#s, @AcCompanyID#s, @IsUpdateOnly#s")
        mySQL.SetParameter("AcClientSocketID", AcClientSocketID, True)
        mySQL.SetParameter("SessionID", zSessionID, True)
        mySQL.SetParameter("AcCompanyID", zAcCompanyID, True)

        If IsFreshDownloadAll Then
            mySQL.SetParameter("IsUpdateOnly", "N", True)
        Else
            mySQL.SetParameter("IsUpdateOnly", "Y", True)
        End If

        If IsFreshDownloadAll = True Then
            '= = = = = = = = = Download All = = = = = = = = = 
            SmartFileLogger.Instance.WriteToLog("Start (Download All)", "Stock Location Download")
            ' This deletes staging rows tagged IMSSTKLOCTEMP whose EditDate is later than three
            ' days before now, before the new load starts.
            Dim myBrSQL As New SmartBranchCommand("Delete Acvw_IMSAcStockLocation Where TempID='IMSSTKLOCTEMP' And EditDate>GetDate()-3")
            myBrSQL.ExecuteNonQueryCommand(eRscMaster)
            pbarMaster.Position = 0
            ' There are six steps: the position is raised five times, and the Finally block sets
            ' it to the maximum.
            pbarMaster.Properties.Maximum = 6
            ' The connection string is rewritten into SqlClient keywords: "MSSQL.NET?Server="
            ' becomes "Data Source=", "Database=" becomes "Initial Catalog=", and "UserID="
            ' becomes "User ID=".
            Dim bulkCopy As New System.Data.SqlClient.SqlBulkCopy(SmartBranchConnectionLib.Instance.SmartLoginService.GetConnectionString(SmartClientEmbeddedDB.Instance.BranchConnection.AcServerDatabase).Replace("MSSQL.NET?Server=", "Data Source=").Replace("Database=", "Initial Catalog=").Replace("UserID=", "User ID="))
            ' The timeout is 18000 seconds, which is five hours.
            bulkCopy.BulkCopyTimeout = 18000
            bulkCopy.DestinationTableName = "Acvw_IMSAcStockLocation"

            Try
                'Execute Server to Generate one version of file to download 
                pbarMaster.Position += 1
                Application.DoEvents()
                ' Using the session ID here gives the server zip, the local zip and the extracted
                ' XML the same base name, which the Finally block relies on.
                FTargetDownloadFileID = "StockLoc-" & zSessionID
                ' The server runs the generated query against the server database and writes the
                ' zip under this ID.
                SmartConnectionLib.Instance.SmartDynamicSQL.CompressDataToFile(mySQL.GenerateScript(mySQL.SQL), FTargetDownloadFileID, SmartConnectionLib.Instance.SmartLoginService.GetConnectionString(SmartClientEmbeddedDB.Instance.ServerConnection.AcServerDatabase).Replace("MSSQL.NET?Server=", "Data Source=").Replace("Database=", "Initial Catalog=").Replace("UserID=", "User ID="))

                If Directory.Exists(FTargetDownloadDirectory) = False Then
                    Directory.CreateDirectory(FTargetDownloadDirectory)
                End If

                'Download the file
                pbarMaster.Position += 1
                Application.DoEvents()
                ' The whole file is downloaded in one call, not in chunks. When the call returns
                ' Nothing, no local zip is written.
                Dim fileBinary As RemObjects.SDK.Types.Binary = SmartConnectionLib.Instance.SmartDynamicSQL.DownloadFile(FTargetDownloadFileID & ".zip")
                If fileBinary IsNot Nothing Then
                    Using fileStream As New FileStream(FTargetDownloadDirectory & FTargetDownloadFileID & ".zip", FileMode.Create, FileAccess.Write)
                        fileBinary.SaveToStream(fileStream)
                        fileStream.Flush()
                        fileStream.Close()
                    End Using
                End If

                pbarMaster.Position += 1
                Application.DoEvents()
                'Unzip File
                Using Zip = New Zip(FTargetDownloadDirectory & FTargetDownloadFileID & ".zip")
                    ' Only *.xml entries are extracted, and existing files are overwritten.
                    Dim options = New TransferOptions(False, True, True, "*.xml", FileExistsResolveAction.OverwriteFile, CType(1, SymlinksResolveAction), True)
                    Zip.ExtractAll(FTargetDownloadDirectory, options)
                    Zip.Close()
                End Using

                pbarMaster.Position += 1
                Application.DoEvents()
                Dim mydtServer As New DataSet
                Try
                    ' The archive is expected to contain an XML file with the same base name as
                    ' the zip.
                    mydtServer.ReadXml(FTargetDownloadDirectory & FTargetDownloadFileID & ".xml")
                    Try
                        bulkCopy.WriteToServer(mydtServer.Tables(0))
                    Catch
                        ' A failed bulk copy goes on to the outer Catch with its own error, so the
                        ' download-all below never runs on partial staging rows.
                        Throw
                    End Try

                    pbarMaster.Position += 1
                    Application.DoEvents()
                    ' The download-all procedure runs only when the file had rows. The session ID
                    ' is passed as AcObjectID so that the procedure can find this load's staging
                    ' rows.
                    If mydtServer.Tables(0).Rows.Count > 0 Then
                        Dim sqlDownloadAll As New SmartBranchCommand("Exec pfSyncIMSAcStockLocationDownloadAll @AcCompanyID#s, @AcObjectID#s")
                        sqlDownloadAll.SetParameter("AcCompanyID", zAcCompanyID, True)
                        sqlDownloadAll.SetParameter("AcObjectID", zSessionID, True)
                        sqlDownloadAll.ExecuteNonQueryCommand(eRscMaster)
                    End If
                Finally
                    If mydtServer IsNot Nothing Then
                        mydtServer.Dispose()
                    End If
                End Try
            Catch ex As Exception
                ' The full exception text is stored in the list rather than thrown again, so the
                ' caller sees failures only through eRscMaster.
                eRscMaster.Add(ex.ToString)
            Finally
                bulkCopy.Close()
                bulkCopy = Nothing

                ' This runs on success and on failure. It removes this session's staging rows, the
                ' local zip and XML, and the server copy of the zip.
                Dim sqlDel As New SmartBranchCommand("Delete Acvw_IMSAcStockLocation Where TempID='IMSSTKLOCTEMP' And AcObjectID = @AcObjectID#s")
                sqlDel.SetParameter("AcObjectID", zSessionID, True)
                sqlDel.ExecuteNonQueryCommand(eRscMaster)

                If File.Exists(FTargetDownloadDirectory & FTargetDownloadFileID & ".zip") Then
                    File.Delete(FTargetDownloadDirectory & FTargetDownloadFileID & ".zip")
                End If
                If File.Exists(FTargetDownloadDirectory & FTargetDownloadFileID & ".xml") Then
                    File.Delete(FTargetDownloadDirectory & FTargetDownloadFileID & ".xml")
                End If
                SmartConnectionLib.Instance.SmartDynamicSQL.RemoveFile(FTargetDownloadFileID & ".zip")
                pbarMaster.Position = pbarMaster.Properties.Maximum
            End Try
        Else
            '= = = = = = = = = Daily Update = = = = = = = 
            dtServerData = mySQL.ExecuteDataTable(eRscMaster)

            pbarMaster.Position = 0
            pbarMaster.Properties.Maximum = dtServerData.Rows.Count

            SmartFileLogger.Instance.WriteToLog("Start (" & dtServerData.Rows.Count.ToString & " records)", "Stock Location Download")
            ' Each row becomes one call to the add-or-update procedure, and every column is passed
            ' as text.
            For Each DataRow As DataRow In dtServerData.Rows
                Dim myBrSQL As New SmartBranchCommand("pfSyncIMSAcStockLocationAddNewUpdateExists @AcStockLocationID#s,@AcCompanyID#s,@AcLocationID#s,@AcStockID#s,@AcStockUOMID#s,@StockPosPrice#s,@StockIsActiveAtPOS#s,@CreateBy#s,@CreateDate#t,@EditBy#s,@EditDate#t,@Stamp#s")
                myBrSQL.SetParameter("AcStockLocationID", DataRow("AcStockLocationID").ToString, True)
                myBrSQL.SetParameter("AcCompanyID", DataRow("AcCompanyID").ToString, True)
                myBrSQL.SetParameter("AcLocationID", DataRow("AcLocationID").ToString, True)
                myBrSQL.SetParameter("AcStockID", DataRow("AcStockID").ToString, True)
                myBrSQL.SetParameter("AcStockUOMID", DataRow("AcStockUOMID").ToString, True)
                myBrSQL.SetParameter("StockPosPrice", DataRow("StockPosPrice").ToString, True)
                myBrSQL.SetParameter("StockIsActiveAtPOS", DataRow("StockIsActiveAtPOS").ToString, True)
                myBrSQL.SetParameter("CreateBy", DataRow("CreateBy").ToString, True)
                myBrSQL.SetParameter("CreateDate", DataRow("CreateDate").ToString, True)
                myBrSQL.SetParameter("EditBy", DataRow("EditBy").ToString, True)
                myBrSQL.SetParameter("EditDate", DataRow("EditDate").ToString, True)
                myBrSQL.SetParameter("Stamp", DataRow("Stamp").ToString, True)
                myBrSQL.ExecuteNonQueryCommand(eRscMaster)
            Next
        End If

        ' When any errors were collected, their text is added to the closing log entry.
        If eRscMaster.Count > 0 Then
            SmartFileLogger.Instance.WriteToLog("End" & vbCrLf & eRscMaster.Text, "Stock Location Download")
        Else
            SmartFileLogger.Instance.WriteToLog("End", "Stock Location Download")
        End If
    End Sub

End Class
