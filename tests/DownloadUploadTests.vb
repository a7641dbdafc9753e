''' <summary>
''' Download &amp; Upload from the main window's ribbon: logins, version and registration checks,
''' and the Download/Upload screen with its panels' settings.
''' </summary>
Public Class DownloadUploadTests

    ''' <summary>
    ''' Returns the default instance from My.Forms, so every test that calls this drives the same
    ''' window while it is not disposed. Auto-minimize is unchecked first so the window stays
    ''' visible after Show.
    ''' </summary>
    Friend Shared Function MainWindow() As ics00000
        Dim main As ics00000 = SmartIMSSubCompClientSocket.My.MyProject.Forms.ics00000
        main.chkMinimize.EditValue = False
        main.Show()
        Return main
    End Function

    Private Shared Function DownloadUploadScreen(main As ics00000) As ics40040DownloadUpload
        ' FirstOrDefault gives Nothing when no Download/Upload screen is among the MDI children,
        ' which the failure tests assert with Assert.Null.
        Return main.MdiChildren.OfType(Of ics40040DownloadUpload).FirstOrDefault()
    End Function

    <Fact>
    Public Sub LoginOpensTheDownloadUploadScreenWithEachPanelsSettings()
        Dim sSocketID As String = UseRegisteredSocket()
        ' The screen reads these headquarters settings when it opens, so they must be written
        ' before the click: StockCompany every 15 minutes and Supplier every 20, both enabled.
        HqExecute(String.Format("Exec pfSetAcClientSocketSubCompSyncAsSetting '{0}', 'StockCompany', 15, 'Y'", sSocketID))
        HqExecute(String.Format("Exec pfSetAcClientSocketSubCompSyncAsSetting '{0}', 'Supplier', 20, 'Y'", sSocketID))
        Dim main As ics00000 = MainWindow()
        main.biDownloadUpload.PerformClick()
        ' Index 0 on both connection indicators marks a passed check; a failed connection leaves 1
        ' on each.
        Assert.Equal({0, 0}, {main.txtTest01HQConnection.SelectedIndex, main.txtTest02BranchConnection.SelectedIndex})
        Dim screen As ics40040DownloadUpload = DownloadUploadScreen(main)
        Assert.True(screen.IsFormOpened)
        Assert.Equal(15, screen.MyIcs80010SyncSubCompStock.ProcessAutoRunInMinute)
        Assert.Equal(20, screen.MyIcs80040SyncSubCompSupplier.ProcessAutoRunInMinute)
        Assert.True(screen.MyIcs80040SyncSubCompSupplier.ProcessAutoRunEnabled)
        Assert.False(screen.MyIcs80020SyncSubCompCustomer.ProcessAutoRunEnabled)
        Assert.False(screen.MyIcs80070SyncSubCompPOSPurchaseHistorySource.ProcessAutoRunEnabled)
        SmartLib.CloseAllMDI(main)
    End Sub

    <Fact>
    Public Sub LoginFailsWhereNothingListensAndForAnUnknownSocket()
        Dim main As ics00000 = MainWindow()
        ' This ID was never registered on headquarters, so the socket detail lookup fails, the
        ' label asks to re-register and no screen opens.
        UseStandIn(NewID("X"))
        main.biDownloadUpload.PerformClick()
        Assert.Equal("Unable to retrieve Client Socket detail in the server. Please re-register Client Socket.", main.lblConnectStatus.Text)
        Assert.Null(DownloadUploadScreen(main))

        ' Points the headquarters connection at an address where nothing listens, so the next
        ' click stops at the connection check.
        SmartConnectionLib.ResetInstance("http://127.0.0.1:1/bin", "SmartIMSService", True)
        main.biDownloadUpload.PerformClick()
        Assert.Equal({1, 1}, {main.txtTest01HQConnection.SelectedIndex, main.txtTest02BranchConnection.SelectedIndex})
        Assert.Equal("Failed to connect to server. Please retry.", main.lblConnectStatus.Text)
    End Sub

    <Fact>
    Public Sub LoginRefusesVersionsThatDoNotFit()
        UseRegisteredSocket()
        Dim main As ics00000 = MainWindow()
        Try
            ' Requires a client version newer than this one, so the click is refused with the
            ' upgrade message naming that version.
            HqExecute("Update AcSystem Set SmartSQLClientSocketCompatibleVersion = '2018.1 Build 0009'")
            main.biDownloadUpload.PerformClick()
            Assert.Equal("Client Socket version is not compatible with DynaMod. Please upgrade client socket to 2018.1 Build 0009.", main.lblConnectStatus.Text)
            LogInBoth()
            ' The client version is back in range, but the headquarters build number changes, so
            ' now the headquarters side is refused instead.
            HqExecute("Update AcSystem Set SmartSQLClientSocketCompatibleVersion = '2018.1 Build 0003', SystemBuildNumber = '0006'")
            main.biDownloadUpload.PerformClick()
            Assert.StartsWith("Headquarter DynaMod version is not compatible with client socket.", main.lblConnectStatus.Text)
            Assert.Null(DownloadUploadScreen(main))
        Finally
            ' Logs in again and restores both columns even when an assertion fails, so later tests
            ' are not refused at login.
            LogInBoth()
            HqExecute("Update AcSystem Set SmartSQLClientSocketCompatibleVersion = '2018.1 Build 0003', SystemBuildNumber = '0007'")
        End Try
    End Sub
End Class
