''' <summary>
''' The main window's other jobs: tray, Check Updates, dynamic query, automatic login, activity
''' log, and the panels' auto-run settings and process log; and the document postings.
''' </summary>
Public Class MainWindowTests

    <Fact>
    Public Sub MinimizeAndTheTrayMenuMoveTheWindowToAndFromTheTray()
        ' Starts from a copy of the shipped settings, so settings changed by earlier tests cannot
        ' change what the window does.
        UseFreshSettings()
        Dim main As ics00000 = DownloadUploadTests.MainWindow()
        ' Close only hides the window: the form stays alive with its tray icon shown, so the tray
        ' menu can bring it back.
        main.biClose.PerformClick()
        Assert.False(main.Visible)
        Assert.True(main.nfiMain.Visible)
        main.ShowToolStripMenuItem.PerformClick()
        Assert.True(main.Visible)
        ' The tray menu's Minimize To Tray hides the window even with auto-minimize off.
        main.MinimizeToTrayToolStripMenuItem.PerformClick()
        Assert.False(main.Visible)
    End Sub

    <Fact>
    Public Sub CheckUpdatesStartsTheUpdaterNamedInTheSettings()
        UseFreshSettings()
        Dim main As ics00000 = DownloadUploadTests.MainWindow()
        ' The fresh settings hold an empty updater path, so the first click can only report an
        ' error. MessageBoxAnswerer answers the box and keeps its text.
        Using boxes As New MessageBoxAnswerer(DialogResult.OK)
            main.biCheckUpdates.PerformClick()
            Assert.Contains("Error on Check Updates", boxes.AllText)
        End Using
        ' The wait below looks for this file, and the environment variable set next passes its
        ' path on to the started updater.
        Dim sUpdaterLog As String = IO.Path.Combine(IO.Path.GetTempPath(), NewID("updater"))
        Environment.SetEnvironmentVariable("SMART_UPDATER_LOG", sUpdaterLog)
        SmartClientEmbeddedDB.Instance.UpdateSmartUpdaterPath(IO.Path.GetFullPath(IO.Path.Combine(IO.Path.GetDirectoryName(GetType(MainWindowTests).Assembly.Location), "..", "..", "..", "..", "stubs", "SmartUpdater", "SmartUpdater.sh")))
        main.biCheckUpdates.PerformClick()
        ' WaitFor pumps messages for up to 30 seconds until the file appears.
        WaitFor(Function() IO.File.Exists(sUpdaterLog))
    End Sub

    <Fact>
    Public Sub CtrlF12OpensTheDynamicQueryWhichShowsRowsOrTheServersMessage()
        UseStandIn()
        LogInBoth()
        Dim main As ics00000 = DownloadUploadTests.MainWindow()
        ' Sends Ctrl+F12 through Control.OnKeyDown on the editor's first child control, the same
        ' path a real key press takes, so the form's key handling opens the query.
        RaiseControlEvent(main.txtAcClientSocketID.Controls(0), "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.F12))
        Dim query As ics50010DynamicQuery = main.MdiChildren.OfType(Of ics50010DynamicQuery).Single()
        query.mmSQL.Text = "Select AcCompanyID, AcCompanyName From AcCompany"
        query.btnExecute.PerformClick()
        ' The grid's DataSource is the DataTable the query returned, and its first row must be the
        ' HQ company.
        Assert.Equal("HQ", DirectCast(query.gcResult.DataSource, DataTable).Rows(0)("AcCompanyID"))
        Using boxes As New MessageBoxAnswerer(DialogResult.OK)
            query.mmSQL.Text = "Select 1 From NoSuchTable"
            query.btnExecute.PerformClick()
            ' A failing query shows the server's error in a message box; the test matches the
            ' table name in lower case.
            Assert.Contains("nosuchtable", boxes.AllText)
        End Using
        SmartLib.CloseAllMDI(main)
    End Sub

    <Fact>
    Public Sub AutomaticLoginRunsEveryThreeMinutesOnceRegistered()
        UseFreshSettings()
        Dim main As ics00000 = DownloadUploadTests.MainWindow()
        ' The timer is not public, so reflection reads it; 180000 ms is three minutes.
        Dim timer As Timer = main.GetType.GetProperty("timerAutoLogin", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(main)
        Assert.Equal(180000, timer.Interval)
        ' Runs the tick handler directly instead of waiting three minutes. With no socket
        ' registered, the registration indicator ends at 1.
        RaiseFormHandler(main, "timerAutoLogin_Tick", timer)
        Assert.Equal(1, main.txtTest03ClientSocketRegistration.SelectedIndex)
        UseRegisteredSocket()
        ' Once a socket is registered, a second tick passes all three checks and opens exactly one
        ' Download/Upload screen.
        RaiseFormHandler(main, "timerAutoLogin_Tick", timer)
        Assert.Equal({0, 0, 0}, {main.txtTest01HQConnection.SelectedIndex, main.txtTest02BranchConnection.SelectedIndex, main.txtTest03ClientSocketRegistration.SelectedIndex})
        Assert.Single(main.MdiChildren.OfType(Of ics40040DownloadUpload))
        SmartLib.CloseAllMDI(main)
    End Sub

    <Fact>
    Public Sub ActivityIsLoggedOnlyWhileLoggingIsEnabled()
        UseRegisteredSocket()
        Dim sLogFile As String = SmartFileLogger.Instance.LogFile
        IO.File.Delete(sLogFile)
        Dim main As ics00000 = DownloadUploadTests.MainWindow()
        main.biDownloadUpload.PerformClick()
        SmartLib.CloseAllMDI(main)
        Assert.False(IO.File.Exists(sLogFile))
        ' SettingsTests reads this value back as EnableLogFile. RefreshProperty reloads the file
        ' so the change is seen before the next click.
        SmartClientEmbeddedDB.Instance.WritePropertyAcApplication("Y")
        SmartClientEmbeddedDB.Instance.RefreshProperty()
        main.biDownloadUpload.PerformClick()
        SmartLib.CloseAllMDI(main)
        Assert.Contains("[Download/Upload Screen] Opened", IO.File.ReadAllText(sLogFile))
    End Sub

    <Fact>
    Public Sub PanelSettingsAreSavedAndTheTimerRunsTheProcessWhenDue()
        Dim sSocketID As String = UseRegisteredSocket()
        Using panel As New ics80050SyncSubCompStockBOM, boxes As New MessageBoxAnswerer(DialogResult.OK)
            panel.txtSyncAutoRunInMinute.EditValue = 5D
            ' Clicking the enable check box saves both the flag and the minutes, as the StockBOM
            ' row on headquarters then shows.
            RaiseControlEvent(panel.chkSyncAutoRunEnabled.Controls(0), "OnClick", EventArgs.Empty)
            Dim dtSetting As DataTable = HqTable(String.Format("Select SyncAutoRunEnabled, SyncAutoRunInMinute From AcClientSocketSubCompSyncAs Where AcClientSocketSubCompID = '{0}' And AcClientSocketSubCompSyncID = 'StockBOM'", sSocketID))
            Assert.Equal("Y", dtSetting.Rows(0)(0))
            Assert.Equal(5, CInt(dtSetting.Rows(0)(1)))
            Assert.True(panel.ProcessAutoRunEnabled)
            ' A next run time of now lets the panel's timer start a run. Afterwards the next run
            ' is set about five minutes ahead, so a time more than four minutes ahead proves the
            ' run happened.
            panel.ProcessNextRunTime = Now
            WaitFor(Function() panel.ProcessNextRunTime > Now.AddMinutes(4))
            Assert.Equal("Auto", HqTable(String.Format("Select SyncTriggerMethod From AcClientSocketSubCompSyncAsProcessLog Where AcClientSocketSubCompID = '{0}'", sSocketID)).Rows(0)(0))
            ' MessageBoxAnswerer closes the dialog this opens and keeps its caption and log text.
            panel.btnProcessState.PerformClick()
            Assert.Contains("Process Log: Success. Time Elapsed", boxes.AllText)
        End Using
    End Sub

    <Fact>
    Public Sub DocumentPostingsReachHeadquartersAndErrorsReachTheCaller()
        UseStandIn()
        Dim errMsg As New SmartAccErrMsgList
        Dim sDocument As String = NewID("D")
        ' With no login the posting does not throw; the server's session error comes back in
        ' errMsg instead.
        SmartDocumentPosting.PostStockTake(sDocument, errMsg)
        Assert.Contains("Session could not be found", errMsg.Text)
        LogInBoth()
        errMsg = New SmartAccErrMsgList
        SmartDocumentPosting.PostStockTake(sDocument, errMsg)
        Assert.Equal("", errMsg.Text)
        ' The format wraps the ID in three quotes on each side, so for an ID D1234ABCD the match
        ' is the text 'D1234ABCD' including its own single quotes.
        Assert.Equal("pfPostStockTake", HqTable(String.Format("Select ProcName From ProcedureCallLog Where Args = '''{0}'''", sDocument)).Rows(0)(0))
    End Sub
End Class
