''' <summary>
''' The settings file: every writer changes its table in the file and RefreshProperty reads it back.
''' </summary>
Public Class SettingsTests

    <Fact>
    Public Sub EachTableIsWrittenAndReadBack()
        ' Uses a scratch copy of the shipped file, so the writes below never reach it.
        UseFreshSettings()
        With SmartClientEmbeddedDB.Instance
            .WritePropertyAcApplication("Y")
            .WritePropertyAcApplicationWithSocketID("SOCKET1")
            .WritePropertyServerConnection(New AcServerConnection With {.AcServerIPHost = "hq", .AcServerPort = "1", .AcServerProtocol = "https", .AcServerDatabase = "db1", .AcServerUserName = "u1", .AcServerPassword = "hq-secret"})
            .WritePropertyBranchConnection(New AcServerConnection With {.AcServerIPHost = "branch", .AcServerPort = "2", .AcServerProtocol = "http", .AcServerDatabase = "db2", .AcServerUserName = "u2", .AcServerPassword = "branch-secret"})
            .WritePropertyBranchCompanyID("CO2")
            .WritePropertySubCompSyncStockSetting(New AcSubCompSyncStockSetting With {.CopyIfNewStockPrice3 = "Y", .CopyIfChangeStockCost = "Y"})
            ' A single RefreshProperty after all the writes; every value below is read back
            ' through it.
            .RefreshProperty()
            ' Both passwords contain the word checked here. It must not appear in the file, yet
            ' the read-back returns the passwords exactly, so the file holds them in another form.
            Assert.DoesNotContain("secret", IO.File.ReadAllText(.DatasetFile))
            ' ImageDownloadRowPerBatch was never written, so its 100 comes from the shipped file.
            Assert.Equal({"Y", "SOCKET1", "100"}, {.EnableLogFile, .AcClientSocketID, .ImageDownloadRowPerBatch})
            Assert.Equal({"hq", "1", "https", "db1", "u1", "hq-secret"}, {.ServerConnection.AcServerIPHost, .ServerConnection.AcServerPort, .ServerConnection.AcServerProtocol, .ServerConnection.AcServerDatabase, .ServerConnection.AcServerUserName, .ServerConnection.AcServerPassword})
            ' The company ID written on its own reads back inside BranchConnection.
            Assert.Equal({"branch", "2", "db2", "u2", "branch-secret", "CO2"}, {.BranchConnection.AcServerIPHost, .BranchConnection.AcServerPort, .BranchConnection.AcServerDatabase, .BranchConnection.AcServerUserName, .BranchConnection.AcServerPassword, .BranchConnection.AcCompanyID})
            ' CopyIfNewStockCost was never set and reads N.
            Assert.Equal({"Y", "Y", "N"}, {.SubCompStockSetting.CopyIfNewStockPrice3, .SubCompStockSetting.CopyIfChangeStockCost, .SubCompStockSetting.CopyIfNewStockCost})
        End With
    End Sub

    <Fact>
    Public Sub TheUpdaterPathIsEmptyUntilAFileHoldsIt()
        UseFreshSettings()
        With SmartClientEmbeddedDB.Instance
            ' The path is empty in the shipped copy, and the written path is read back without
            ' RefreshProperty.
            Assert.Equal("", .retrieveSmartUpdaterPath())
            .UpdateSmartUpdaterPath("/opt/updater")
            Assert.Equal("/opt/updater", .retrieveSmartUpdaterPath())
        End With
    End Sub
End Class
