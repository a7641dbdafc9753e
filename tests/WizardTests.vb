''' <summary>
''' The Setup Connection wizard, step by step, through its own buttons against the stand-in.
''' </summary>
Public Class WizardTests

    Private Function OpenWizard() As ics20040SetupWizard
        Dim wizard As New ics20040SetupWizard
        ' Button.PerformClick only raises Click when the button can be selected, which needs a
        ' visible form, so the wizard is shown before any test clicks through it.
        wizard.Show()
        Return wizard
    End Function

    ''' <summary>
    ''' Retrieving the listing comes before the credentials are typed, and
    ''' Step1ListsDatabasesLogsInAndSaves expects it to fill cbDatabase with "smarthq" without the
    ''' test picking a database.
    ''' </summary>
    Private Sub FillStep1(wizard As ics20040SetupWizard, sPassword As String)
        wizard.txtAcServerIPHost.Text = "127.0.0.1"
        wizard.txtAcServerPort.Text = Port
        wizard.btnRetrieveDatabaseListing.PerformClick()
        wizard.tbUserName.Text = "admin"
        wizard.tbPassword.Text = sPassword
    End Sub

    Private Sub FillStep2(wizard As ics20040SetupWizard)
        wizard.txtLocalAcServerIPHost.Text = "127.0.0.1"
        wizard.txtLocalAcServerPort.Text = Port
        wizard.btnLocalRetrieveDatabaseListing.PerformClick()
        wizard.cbLocalDatabase.Text = "smartbranch"
        wizard.tbLocalUserName.Text = "admin"
        wizard.tbLocalPassword.Text = "admin"
    End Sub

    <Fact>
    Public Sub Step1ListsDatabasesLogsInAndSaves()
        UseFreshSettings()
        ' Both the wizard and the answerer are disposed at End Using, so nothing in the block can
        ' leave either one open.
        Using wizard = OpenWizard(), boxes As New MessageBoxAnswerer(DialogResult.Yes)
            FillStep1(wizard, "admin")
            Assert.Equal("smarthq", wizard.cbDatabase.Text)
            wizard.btnTestLogin.PerformClick()
            Assert.Equal("Successfully to login to Headquarter DynaMod Database.", wizard.lblConnectStatus.Text)
            wizard.txtEnableLogActivity.Checked = True
            wizard.btnSaveStep01.PerformClick()
        End Using
        ' These asserts run after the wizard is disposed, so they pass only if btnSaveStep01 wrote
        ' the values to the shared settings instance rather than just holding them on the form.
        With SmartClientEmbeddedDB.Instance
            Assert.Equal("smarthq", .ServerConnection.AcServerDatabase)
            Assert.Equal(Port, .ServerConnection.AcServerPort)
            Assert.Equal("admin", .ServerConnection.AcServerPassword)
            ' The checked log box is stored as the string "Y", not as a Boolean.
            Assert.Equal("Y", .EnableLogFile)
        End With
    End Sub

    <Fact>
    Public Sub Step1RefusesAWrongPasswordAndAPortWhereNothingListens()
        UseFreshSettings()
        Using wizard = OpenWizard()
            FillStep1(wizard, "wrong")
            wizard.btnTestLogin.PerformClick()
            Assert.StartsWith("Failed to login to Headquarter DynaMod Database. Please input correct", wizard.lblConnectStatus.Text)
            ' Port 1 is a port where nothing listens, so the listing request fails and its message
            ' replaces the failed-login message in lblConnectStatus.
            wizard.txtAcServerPort.Text = "1"
            wizard.btnRetrieveDatabaseListing.PerformClick()
            Assert.StartsWith("Failed to retrieve database listing.", wizard.lblConnectStatus.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Step2LogsInToTheBranchAndSavesTheStockCopyOptions()
        UseFreshSettings()
        Using wizard = OpenWizard(), boxes As New MessageBoxAnswerer(DialogResult.Yes)
            FillStep2(wizard)
            wizard.btnLocalTestLogin.PerformClick()
            Assert.Equal("Successfully to login to Subsidiary Company DynaMod Database.", wizard.lblConnectStatus2.Text)
            wizard.chkCopyIfNewStockCost.Checked = True
            wizard.chkCopyIfChangeStockPrice5.Checked = True
            wizard.btnSaveStep02.PerformClick()
        End Using
        With SmartClientEmbeddedDB.Instance
            Assert.Equal("smartbranch", .BranchConnection.AcServerDatabase)
            Assert.Equal("Y", .SubCompStockSetting.CopyIfNewStockCost)
            Assert.Equal("Y", .SubCompStockSetting.CopyIfChangeStockPrice5)
            ' CopyIfNewStockPrice1 was left unchecked, so this shows that unticked stock-copy
            ' options are saved as "N".
            Assert.Equal("N", .SubCompStockSetting.CopyIfNewStockPrice1)
        End With
    End Sub

    <Fact>
    Public Sub Step3RegistersTheClientSocketAndVerifyPasses()
        UseStandIn()
        ' A new ID keeps this registration from colliding with one from an earlier run, which step
        ' 3 would refuse, as the last test shows.
        Dim sSocketID As String = NewID("W")
        Using wizard = OpenWizard(), boxes As New MessageBoxAnswerer(DialogResult.Yes)
            FillStep1(wizard, "admin")
            FillStep2(wizard)
            wizard.txtAcClientSocketSubCompID.Text = sSocketID
            ' Both company lists are fetched before "HQ" is chosen on each side; the saved
            ' BranchConnection.AcCompanyID is checked against that choice after the wizard closes.
            wizard.btnRetrieveCompanyFromHeadquarterServer.PerformClick()
            wizard.btnRetrieveCompanyFromSubsidiaryCompanyServer.PerformClick()
            wizard.cboAcCompanyID.EditValue = "HQ"
            wizard.cboAcCompanyIDSubsidiary.EditValue = "HQ"
            wizard.btnSaveStep3Setting.PerformClick()
            Assert.Equal(String.Format("Register Client Socket ID: {0} succeed.", sSocketID), wizard.lblConnectStatus3.Text)
            wizard.btnVerify.PerformClick()
            ' All three step results must be at index 0, together with the success text on
            ' lblConnectStatus4.
            Assert.Equal({0, 0, 0}, {wizard.txtStep1Result.SelectedIndex, wizard.txtStep2Result.SelectedIndex, wizard.txtStep3Result.SelectedIndex})
            Assert.StartsWith("All steps verified successfully.", wizard.lblConnectStatus4.Text)
        End Using
        Dim dtSocket As DataTable = HqTable(String.Format("Select AcCompanyID, CreateBy From AcClientSocketSubComp Where AcClientSocketSubCompID='{0}'", sSocketID))
        Assert.Equal("HQ", dtSocket.Rows(0)("AcCompanyID"))
        ' ToUpper makes the check pass whatever the case of the stored CreateBy value.
        Assert.Equal("ADMIN", dtSocket.Rows(0)("CreateBy").ToString.ToUpper)
        ' Registration must add one AcClientSocketSubCompSyncAs row for each member of
        ' AcClientSocketSyncIDEnum, so adding a member to the enum changes the expected count.
        Assert.Equal([Enum].GetNames(GetType(SmartSyncControl.AcClientSocketSyncIDEnum)).Length,
                     HqTable(String.Format("Select 1 From AcClientSocketSubCompSyncAs Where AcClientSocketSubCompID='{0}'", sSocketID)).Rows.Count)
        Assert.Equal(sSocketID, SmartClientEmbeddedDB.Instance.AcClientSocketID)
        Assert.Equal("HQ", SmartClientEmbeddedDB.Instance.BranchConnection.AcCompanyID)
    End Sub

    <Fact>
    Public Sub Step3RefusesARegisteredSocketIDAndAMissingCompany()
        Dim sSocketID As String = UseRegisteredSocket()
        Using wizard = OpenWizard(), boxes As New MessageBoxAnswerer(DialogResult.Yes)
            FillStep1(wizard, "admin")
            ' Only step 1 is filled and no company is picked, yet the first save reports the
            ' duplicate ID, so the ID check comes before the company check.
            wizard.txtAcClientSocketSubCompID.Text = sSocketID
            wizard.btnSaveStep3Setting.PerformClick()
            Assert.Contains(String.Format("Client Socket ID: {0} already exists.", sSocketID), boxes.AllText)
            ' With a fresh ID the duplicate check passes, so the missing Headquarter company is
            ' reported next.
            wizard.txtAcClientSocketSubCompID.Text = NewID("W")
            wizard.btnSaveStep3Setting.PerformClick()
            Assert.Contains("Please input for Headquarter Company ID.", boxes.AllText)
        End Using
    End Sub
End Class
