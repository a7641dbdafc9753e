' Sets up data synchronization between a headquarters server and a subsidiary-company server in
' three steps, then registers a client socket ID. Steps 1 and 2 each reset a shared connection
' singleton (SmartConnectionLib or SmartBranchConnectionLib) to a URL built from the protocol,
' host and port fields. Each then fills a database combo from the server, tests a login and writes
' the connection into SmartClientEmbeddedDB. Step 3 logs in again to load company lists from both
' servers, inserts the socket ID on the headquarters side and stores it locally. The Load handler
' fills every field from SmartClientEmbeddedDB, and Verify reruns both logins and checks for a
' stored socket ID.
Imports DevExpress.XtraEditors
Imports RemObjects.DataAbstract.Server
Imports SmartAccLibrary.SmartAcc.Security
Imports SmartIMSSubCompClientSocket.SmartIMSLibrary

Public Class ics20040SetupWizard
    Inherits smartScreenBase

    ''' <summary>
    ''' Service name passed to both ResetInstance calls, so the headquarters and subsidiary
    ''' connections ask for the same service name, each on its own host.
    ''' </summary>
    Private Const STR_SmartIMSService As String = "SmartIMSService"

    ''' <summary>
    ''' Reads and writes the headquarters combo's free text, not its selection, so a name that is
    ''' not in the item list can still be set and read back.
    ''' </summary>
    Public Property Database() As String
        Get
            Return cbDatabase.Text
        End Get
        Set(ByVal value As String)
            cbDatabase.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Replaces the whole item list of the headquarters combo; DoStep01RetrieveDatabaseListing
    ''' fills it from the server's connection names.
    ''' </summary>
    Public WriteOnly Property Databases() As String()
        Set(ByVal value As String())
            cbDatabase.Properties.Items.Clear()
            cbDatabase.Properties.Items.AddRange(value)
        End Set
    End Property

    ''' <summary>
    ''' Selects the given name in the already loaded list, so Databases must be set first. If the
    ''' name is not in the list, IndexOf gives -1 and the selection is cleared; for example, items
    ''' {"A","B"} and value "C" give index -1.
    ''' </summary>
    Public WriteOnly Property DefaultDatabase() As String
        Set(ByVal value As String)
            ' An empty name is ignored, which leaves the current selection as it was.
            If value <> "" Then
                cbDatabase.SelectedIndex = cbDatabase.Properties.Items.IndexOf(value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Subsidiary-side counterpart of Database, backed by the local combo.
    ''' </summary>
    Public Property BranchDatabase() As String
        Get
            Return cbLocalDatabase.Text
        End Get
        Set(ByVal value As String)
            cbLocalDatabase.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Subsidiary-side counterpart of Databases; DoStep02RetrieveDatabaseListing fills it.
    ''' </summary>
    Public WriteOnly Property BranchDatabases() As String()
        Set(ByVal value As String())
            cbLocalDatabase.Properties.Items.Clear()
            cbLocalDatabase.Properties.Items.AddRange(value)
        End Set
    End Property

    ''' <summary>
    ''' Subsidiary-side counterpart of DefaultDatabase, with the same -1 result for a name that is
    ''' not in the list.
    ''' </summary>
    Public WriteOnly Property BranchDefaultDatabase() As String
        Set(ByVal value As String)
            If value <> "" Then
                cbLocalDatabase.SelectedIndex = cbLocalDatabase.Properties.Items.IndexOf(value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Copies the saved settings into the form without contacting any server, so the combos start
    ''' with only their text set and have no items until a listing is retrieved.
    ''' </summary>
    Private Sub cli20040SetupWizard_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim conn As AcServerConnection = SmartClientEmbeddedDB.Instance.ServerConnection

        txtAcServerProtocol.EditValue = conn.AcServerProtocol
        txtAcServerIPHost.Text = conn.AcServerIPHost
        txtAcServerPort.Text = conn.AcServerPort
        tbUserName.Text = conn.AcServerUserName
        tbPassword.Text = conn.AcServerPassword
        cbDatabase.Text = conn.AcServerDatabase

        ' The check box is ticked only when the stored flag is exactly "Y"; Equals on strings is
        ' case-sensitive, so "y" or "N" leave it unticked.
        txtEnableLogActivity.Checked = SmartClientEmbeddedDB.Instance.EnableLogFile.Equals("Y")

        conn = Nothing

        ' The subsidiary fields are filled from BranchConnection the same way the headquarters
        ' fields were filled from ServerConnection.
        Dim LocalConn As AcServerConnection = SmartClientEmbeddedDB.Instance.BranchConnection

        txtLocalAcServerProtocol.EditValue = LocalConn.AcServerProtocol
        txtLocalAcServerIPHost.Text = LocalConn.AcServerIPHost
        txtLocalAcServerPort.Text = LocalConn.AcServerPort
        tbLocalUserName.Text = LocalConn.AcServerUserName
        tbLocalPassword.Text = LocalConn.AcServerPassword
        cbLocalDatabase.Text = LocalConn.AcServerDatabase

        LocalConn = Nothing

        ' Twelve stock-sync flags: six for new stock (cost and prices 1 to 5) and six for changed
        ' stock. DoStep02SaveSetting writes them back in the same pairing.
        Dim StockSetting As AcSubCompSyncStockSetting = SmartClientEmbeddedDB.Instance.SubCompStockSetting

        chkCopyIfNewStockCost.EditValue = StockSetting.CopyIfNewStockCost
        chkCopyIfNewStockPrice1.EditValue = StockSetting.CopyIfNewStockPrice1
        chkCopyIfNewStockPrice2.EditValue = StockSetting.CopyIfNewStockPrice2
        chkCopyIfNewStockPrice3.EditValue = StockSetting.CopyIfNewStockPrice3
        chkCopyIfNewStockPrice4.EditValue = StockSetting.CopyIfNewStockPrice4
        chkCopyIfNewStockPrice5.EditValue = StockSetting.CopyIfNewStockPrice5
        chkCopyIfChangeStockCost.EditValue = StockSetting.CopyIfChangeStockCost
        chkCopyIfChangeStockPrice1.EditValue = StockSetting.CopyIfChangeStockPrice1
        chkCopyIfChangeStockPrice2.EditValue = StockSetting.CopyIfChangeStockPrice2
        chkCopyIfChangeStockPrice3.EditValue = StockSetting.CopyIfChangeStockPrice3
        chkCopyIfChangeStockPrice4.EditValue = StockSetting.CopyIfChangeStockPrice4
        chkCopyIfChangeStockPrice5.EditValue = StockSetting.CopyIfChangeStockPrice5

        StockSetting = Nothing

        ' An empty value here is what VerifyStep3 treats as Step 3 not done.
        txtAcClientSocketSubCompID.Text = SmartClientEmbeddedDB.Instance.AcClientSocketID
    End Sub

    ''' <summary>
    ''' Every step reports through this method. It writes one message to all four status labels,
    ''' green for success and red for failure, so whichever label is visible shows the latest
    ''' result.
    ''' </summary>
    Private Sub RefreshLabelStatus(ByVal strMessage As String, ByVal bIsSuccess As Boolean)
        lblConnectStatus.Text = strMessage
        lblConnectStatus2.Text = strMessage
        lblConnectStatus3.Text = strMessage
        lblConnectStatus4.Text = strMessage
        If bIsSuccess Then
            lblConnectStatus.Appearance.ForeColor = Color.Green
            lblConnectStatus2.Appearance.ForeColor = Color.Green
            lblConnectStatus3.Appearance.ForeColor = Color.Green
            lblConnectStatus4.Appearance.ForeColor = Color.Green
        Else
            lblConnectStatus.Appearance.ForeColor = Color.Red
            lblConnectStatus2.Appearance.ForeColor = Color.Red
            lblConnectStatus3.Appearance.ForeColor = Color.Red
            lblConnectStatus4.Appearance.ForeColor = Color.Red
        End If
    End Sub

    ''' <summary>
    ''' Points SmartConnectionLib at the typed headquarters address. Test login and the Step 3
    ''' headquarters queries go through the shared Instance that this reset creates.
    ''' </summary>
    Private Sub DoStep01RetrieveDatabaseListing()
        Try
            SmartConnectionLib.ResetInstance(String.Format("{2}://{0}:{1}/bin", txtAcServerIPHost.Text, txtAcServerPort.Text, txtAcServerProtocol.Text), STR_SmartIMSService, False)

            ' Setting Databases clears and refills the combo, so this must happen before
            ' DefaultDatabase picks an entry from it.
            Databases = SmartConnectionLib.Instance.SmartLoginService.GetConnectionNames()
            ' A previously saved database name takes priority; the server's default name is used
            ' only when nothing has been saved.
            If SmartClientEmbeddedDB.Instance.ServerConnection.AcServerDatabase = String.Empty Then
                DefaultDatabase = SmartConnectionLib.Instance.SmartLoginService.GetDefaultConnectionName()
            Else
                DefaultDatabase = SmartClientEmbeddedDB.Instance.ServerConnection.AcServerDatabase
            End If
            RefreshLabelStatus("Database listing retrieved. Please choose the desired database for data synchronization.", True)
        Catch ex As Exception
            RefreshLabelStatus("Failed to retrieve database listing. Please input correct IP Address/Host Name, Port Number, and Security Protocol.", False)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when Login itself returns True; a rejected login and any exception both
    ''' return False. VerifyStep1 and the Step 3 headquarters company lookup call it.
    ''' </summary>
    Private Function DoStep01TestLogin() As Boolean
        DoStep01TestLogin = False
        Try
            ' The password is lowercased and then encrypted with the key and IV from
            ' SmartAccSecureKey, so passwords that differ only in case are sent the same way.
            Dim SmartAccSecurity As New SmartAccSecurity(SmartAccLibrary.SmartAccSecureKey.SmartTripleDesKey, SmartAccLibrary.SmartAccSecureKey.SmartTripleDesIV)

            ' SmartUserInfo is passed to Login, and DoStep03RegisterClientSocket later reads
            ' UserID from this same object for CreateBy and EditBy.
            If SmartConnectionLib.Instance.SmartLoginService.Login(tbUserName.Text, SmartAccSecurity.Encrypt(tbPassword.Text.ToLower), cbDatabase.Text, SmartConnectionLib.Instance.SmartUserInfo) = True Then
                RefreshLabelStatus("Successfully to login to Headquarter DynaMod Database.", True)
                DoStep01TestLogin = True
            Else
                RefreshLabelStatus("Failed to login to Headquarter DynaMod Database. Please input correct user name and password.", False)
                DoStep01TestLogin = False
            End If
        Catch ex As Exception
            RefreshLabelStatus("Failed to login to Headquarter DynaMod Database. Please make sure all information had been input in Step 1.", False)
            DoStep01TestLogin = False
        End Try
    End Function

    ''' <summary>
    ''' Saves only after the user answers Yes. The values come straight from the form, whether or
    ''' not the test login succeeded.
    ''' </summary>
    Private Sub DoStep01SaveSetting()
        If MessageBox.Show("Are you sure you want to save the settings?", "Save Settings", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then

            Dim conn As New AcServerConnection()

            With conn
                .AcServerProtocol = txtAcServerProtocol.Text
                .AcServerIPHost = txtAcServerIPHost.Text
                .AcServerPort = txtAcServerPort.Text
                .AcServerPassword = tbPassword.Text
                .AcServerUserName = tbUserName.Text
                .AcServerDatabase = cbDatabase.Text
            End With

            ' The connection and the log flag are written first, and RefreshProperty is called
            ' after them; Step 2 saves and registration follow the same write-then-refresh order.
            SmartClientEmbeddedDB.Instance.WritePropertyServerConnection(conn)
            SmartClientEmbeddedDB.Instance.WritePropertyAcApplication(txtEnableLogActivity.EditValue.ToString())
            SmartClientEmbeddedDB.Instance.RefreshProperty()
            RefreshLabelStatus("Headquarter DynaMod database connection information saved.", True)
        End If
    End Sub

    Private Sub btnRetrieveDatabaseListing_Click(sender As Object, e As EventArgs) Handles btnRetrieveDatabaseListing.Click
        DoStep01RetrieveDatabaseListing()
    End Sub

    Private Sub btnTestLogin_Click(sender As Object, e As EventArgs) Handles btnTestLogin.Click
        DoStep01TestLogin()
    End Sub

    Private Sub btnSaveStep01_Click(sender As Object, e As EventArgs) Handles btnSaveStep01.Click
        DoStep01SaveSetting()
    End Sub

    ''' <summary>
    ''' Maps True to "Y" and False to "N", the same letters the Load handler compares the log flag
    ''' against.
    ''' </summary>
    Private Function getYNFromBoolean(ByVal value As Boolean) As String
        If value Then
            Return "Y"
        Else
            Return "N"
        End If
    End Function

    ''' <summary>
    ''' Works like DoStep01RetrieveDatabaseListing but resets SmartBranchConnectionLib and fills the
    ''' subsidiary combo. The success and failure texts are the same as Step 1's.
    ''' </summary>
    Private Sub DoStep02RetrieveDatabaseListing()
        Try
            SmartBranchConnectionLib.ResetInstance(String.Format("{2}://{0}:{1}/bin", txtLocalAcServerIPHost.Text, txtLocalAcServerPort.Text, txtLocalAcServerProtocol.Text), STR_SmartIMSService, False)

            BranchDatabases = SmartBranchConnectionLib.Instance.SmartLoginService.GetConnectionNames()
            ' Here too a saved branch database name is preferred, and the server default is used
            ' only when none has been saved.
            If SmartClientEmbeddedDB.Instance.BranchConnection.AcServerDatabase = String.Empty Then
                BranchDefaultDatabase = SmartBranchConnectionLib.Instance.SmartLoginService.GetDefaultConnectionName()
            Else
                BranchDefaultDatabase = SmartClientEmbeddedDB.Instance.BranchConnection.AcServerDatabase
            End If
            RefreshLabelStatus("Database listing retrieved. Please choose the desired database for data synchronization.", True)
        Catch ex As Exception
            RefreshLabelStatus("Failed to retrieve database listing. Please input correct IP Address/Host Name, Port Number, and Security Protocol.", False)
        End Try
    End Sub

    ''' <summary>
    ''' Subsidiary counterpart of DoStep01TestLogin, using the branch singleton, the same key and
    ''' IV, and the same lowercase-then-encrypt rule. It returns False on rejection or exception.
    ''' </summary>
    Private Function DoStep02TestLogin() As Boolean
        DoStep02TestLogin = False
        Try
            Dim SmartAccSecurity As New SmartAccSecurity(SmartAccLibrary.SmartAccSecureKey.SmartTripleDesKey, SmartAccLibrary.SmartAccSecureKey.SmartTripleDesIV)

            If SmartBranchConnectionLib.Instance.SmartLoginService.Login(tbLocalUserName.Text, SmartAccSecurity.Encrypt(tbLocalPassword.Text.ToLower), cbLocalDatabase.Text, SmartBranchConnectionLib.Instance.SmartUserInfo) = True Then
                RefreshLabelStatus("Successfully to login to Subsidiary Company DynaMod Database.", True)
                DoStep02TestLogin = True
            Else
                RefreshLabelStatus("Failed to login to Subsidiary Company DynaMod Database. Please input correct user name and password.", False)
                DoStep02TestLogin = False
            End If
        Catch ex As Exception
            RefreshLabelStatus("Failed to login to Subsidiary Company DynaMod Database. Please make sure all information had been input in Step 1.", False)
            DoStep02TestLogin = False
        End Try
    End Function

    ''' <summary>
    ''' One confirmation saves both the subsidiary connection and all twelve stock-sync flags.
    ''' </summary>
    Private Sub DoStep02SaveSetting()
        If MessageBox.Show("Are you sure you want to save the settings?", "Save Settings", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then

            Dim LocalConn As New AcServerConnection()

            With LocalConn
                .AcServerProtocol = txtLocalAcServerProtocol.Text
                .AcServerIPHost = txtLocalAcServerIPHost.Text
                .AcServerPort = txtLocalAcServerPort.Text
                .AcServerPassword = tbLocalPassword.Text
                .AcServerUserName = tbLocalUserName.Text
                .AcServerDatabase = cbLocalDatabase.Text
            End With

            Dim StockSetting As New AcSubCompSyncStockSetting

            With StockSetting
                ' EditValue is typed Object, so each assignment depends on implicit conversion to
                ' the property's type.
                .CopyIfNewStockCost = chkCopyIfNewStockCost.EditValue
                .CopyIfNewStockPrice1 = chkCopyIfNewStockPrice1.EditValue
                .CopyIfNewStockPrice2 = chkCopyIfNewStockPrice2.EditValue
                .CopyIfNewStockPrice3 = chkCopyIfNewStockPrice3.EditValue
                .CopyIfNewStockPrice4 = chkCopyIfNewStockPrice4.EditValue
                .CopyIfNewStockPrice5 = chkCopyIfNewStockPrice5.EditValue
                .CopyIfChangeStockCost = chkCopyIfChangeStockCost.EditValue
                .CopyIfChangeStockPrice1 = chkCopyIfChangeStockPrice1.EditValue
                .CopyIfChangeStockPrice2 = chkCopyIfChangeStockPrice2.EditValue
                .CopyIfChangeStockPrice3 = chkCopyIfChangeStockPrice3.EditValue
                .CopyIfChangeStockPrice4 = chkCopyIfChangeStockPrice4.EditValue
                .CopyIfChangeStockPrice5 = chkCopyIfChangeStockPrice5.EditValue
            End With

            SmartClientEmbeddedDB.Instance.WritePropertyBranchConnection(LocalConn)
            SmartClientEmbeddedDB.Instance.WritePropertySubCompSyncStockSetting(StockSetting)
            SmartClientEmbeddedDB.Instance.RefreshProperty()
            RefreshLabelStatus("Subsidiary Company DynaMod database connection information saved.", True)
        End If

    End Sub

    Private Sub btnLocalRetrieveDatabaseListing_Click(sender As Object, e As EventArgs) Handles btnLocalRetrieveDatabaseListing.Click
        DoStep02RetrieveDatabaseListing()
    End Sub

    Private Sub btnLocalTestLogin_Click(sender As Object, e As EventArgs) Handles btnLocalTestLogin.Click
        DoStep02TestLogin()
    End Sub

    Private Sub btnSaveStep02_Click(sender As Object, e As EventArgs) Handles btnSaveStep02.Click
        DoStep02SaveSetting()
    End Sub

    ''' <summary>
    ''' Runs DoStep01TestLogin first but does not check its result, so the query is attempted even
    ''' after a failed login. Any resulting exception reaches the Catch below.
    ''' </summary>
    Private Sub DoStep03RetrieveCompanyFromHeadQuarterServer()
        Dim ErrMsgList As New SmartAccErrMsgList()
        Try
            DoStep01TestLogin()

            Dim resDataTable As System.Data.DataTable
            Dim cmd As SmartCommand

            cmd = New SmartCommand("Select AcCompanyID, AcCompanyName From AcCompany ORDER BY AcCompanyID")
            resDataTable = cmd.ExecuteDataTable(ErrMsgList)
            ' The combo shows company names but its EditValue is the AcCompanyID, which the
            ' registration insert sends as AcCompanyID.
            cboAcCompanyID.Properties.DataSource = resDataTable
            cboAcCompanyID.Properties.DisplayMember = "AcCompanyName"
            cboAcCompanyID.Properties.ValueMember = "AcCompanyID"

            RefreshLabelStatus("Company list retrieved. Please choose your desired company for database synchronization.", True)
        Catch ex As Exception
            RefreshLabelStatus("Unable to retrieve location list from Headquarter DynaMod database. Please ensure you'd input correct information in Step 1.", False)
        End Try

    End Sub

    ''' <summary>
    ''' Subsidiary counterpart that logs in through Step 2 and queries with SmartBranchCommand. The
    ''' selected value is later stored locally by WritePropertyBranchCompanyID.
    ''' </summary>
    Private Sub DoStep03RetrieveCompanyFromSubsidiaryCompanyServer()
        Dim ErrMsgList As New SmartAccErrMsgList()
        Try
            DoStep02TestLogin()

            Dim resDataTable As System.Data.DataTable
            Dim cmd As SmartBranchCommand

            cmd = New SmartBranchCommand("Select AcCompanyID, AcCompanyName From AcCompany ORDER BY AcCompanyID")
            resDataTable = cmd.ExecuteDataTable(ErrMsgList)
            cboAcCompanyIDSubsidiary.Properties.DataSource = resDataTable
            cboAcCompanyIDSubsidiary.Properties.DisplayMember = "AcCompanyName"
            cboAcCompanyIDSubsidiary.Properties.ValueMember = "AcCompanyID"

            RefreshLabelStatus("Company list retrieved. Please choose your desired company for database synchronization.", True)
        Catch ex As Exception
            RefreshLabelStatus("Unable to retrieve location list from Subsidiary Company DynaMod database. Please ensure you'd input correct information in Step 2.", False)
        End Try

    End Sub

    ''' <summary>
    ''' Order: reject an ID that already exists, require both companies, confirm, insert the row,
    ''' run the generation procedure, then save the ID and branch company locally. Each check that
    ''' fails stops the method before any insert.
    ''' </summary>
    Private Sub DoStep03RegisterClientSocket()
        Dim ErrMsgList As New SmartAccErrMsgList()

        Try
            Dim cmd As SmartCommand
            ' The parameters marked with #s in the SQL text are the ones set with True as the
            ' third argument; AcCompanyID in the insert is set without it.
            cmd = New SmartCommand("Select 1 As Record From AcClientSocketSubComp Where AcClientSocketSubCompID = @AcClientSocketSubCompID#s")
            With cmd
                ' If EditValue is Nothing, ToString throws here, and the Catch below reports it
                ' and stops.
                .SetParameter("AcClientSocketSubCompID", txtAcClientSocketSubCompID.EditValue.ToString, True)
                Dim dt As System.Data.DataTable
                dt = .ExecuteDataTable(ErrMsgList)
                ' Any returned row means the ID is taken. Exit Sub leaves before the company
                ' checks and the insert.
                If dt.Rows.Count > 0 Then
                    MessageBox.Show(String.Format("Client Socket ID: {0} already exists. Please use another ID.", txtAcClientSocketSubCompID.EditValue), "Register", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            End With
        Catch ex As Exception
            ' Lookup errors are shown with the full exception text, and registration stops.
            ErrMsgList.Add(ex.ToString)
            MessageBox.Show(ErrMsgList.Text, "Check Client Socket ID Is Exists", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        ' The check compares display text with the placeholder text. The headquarters combo is
        ' checked first, so when both are unset only its message appears and it gets focus.
        If cboAcCompanyID.Text = "[Please choose a Company ID]" Then
            MessageBox.Show("Please input for Headquarter Company ID.", "Register", MessageBoxButtons.OK, MessageBoxIcon.Error)
            cboAcCompanyID.Focus()
        ElseIf cboAcCompanyIDSubsidiary.Text = "[Please choose a Company ID]" Then
            MessageBox.Show("Please input for Subsidiary Company ID.", "Register", MessageBoxButtons.OK, MessageBoxIcon.Error)
            cboAcCompanyIDSubsidiary.Focus()
        Else
            If MessageBox.Show("Register Client Socket?", "Register", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Dim MsgList As New SmartAccErrMsgList()

                Try
                    Dim sqltext As String
                    ' The description is set to the same text as the ID. Both dates come from the
                    ' server's GetDate() and Stamp starts at 0.
                    sqltext = "Insert Into AcClientSocketSubComp(AcClientSocketSubCompID, AcClientSocketSubCompDesc, AcCompanyID, CreateBy, CreateDate, EditBy, EditDate, Stamp) VALUES(" & _
                              "@AcClientSocketSubCompID#s, @AcClientSocketSubCompDesc#s, @AcCompanyID#s, @CreateBy#s, GetDate(), @EditBy#s, GetDate(), 0)"
                    Dim cmd As New SmartCommand(sqltext)

                    With cmd
                        .SetParameter("AcClientSocketSubCompID", txtAcClientSocketSubCompID.EditValue.ToString, True)
                        .SetParameter("AcClientSocketSubCompDesc", txtAcClientSocketSubCompID.EditValue.ToString, True)
                        .SetParameter("AcCompanyID", cboAcCompanyID.EditValue)
                        ' The audit user comes from the headquarters login's SmartUserInfo, not
                        ' from the subsidiary login.
                        .SetParameter("CreateBy", SmartConnectionLib.Instance.SmartUserInfo.UserID, True)
                        .SetParameter("EditBy", SmartConnectionLib.Instance.SmartUserInfo.UserID, True)
                        .ExecuteNonQueryCommand(MsgList)

                        ' The same command object is reused: SQL is replaced and the ID parameter
                        ' set again, so the procedure runs only after the insert call has
                        ' returned.
                        .SQL = "Exec pfGenAcClientSocketSubCompSyncAs @AcClientSocketSubCompID#s"
                        .SetParameter("AcClientSocketSubCompID", txtAcClientSocketSubCompID.EditValue.ToString, True)
                        .ExecuteNonQueryCommand(MsgList)
                    End With

                    ' The local socket ID, branch company and refresh are written only after both
                    ' server commands return without throwing.
                    SmartClientEmbeddedDB.Instance.WritePropertyAcApplicationWithSocketID(txtAcClientSocketSubCompID.Text)
                    SmartClientEmbeddedDB.Instance.WritePropertyBranchCompanyID(cboAcCompanyIDSubsidiary.EditValue)
                    SmartClientEmbeddedDB.Instance.RefreshProperty()
                    RefreshLabelStatus(String.Format("Register Client Socket ID: {0} succeed.", txtAcClientSocketSubCompID.EditValue), True)
                Catch ex As Exception
                    MsgList.Add(ex.ToString)
                    ' The Add just above makes the count at least one, so both the red status and
                    ' the message box always appear on failure.
                    If MsgList.Count > 0 Then
                        RefreshLabelStatus(String.Format("Register Client Socket ID: {0} failed. Please retry.", txtAcClientSocketSubCompID.EditValue), False)
                        MessageBox.Show(String.Format("Register Client Socket ID: {0} failed.", txtAcClientSocketSubCompID.EditValue) & vbCrLf & vbCrLf & MsgList.Text, "Register", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End Try
            End If
        End If


    End Sub

    Private Sub btnRetrieveCompanyFromHeadquarterServer_Click(sender As Object, e As EventArgs) Handles btnRetrieveCompanyFromHeadquarterServer.Click
        DoStep03RetrieveCompanyFromHeadQuarterServer()
    End Sub

    Private Sub btnRetrieveCompanyFromSubsidiaryCompanyServer_Click(sender As Object, e As EventArgs) Handles btnRetrieveCompanyFromSubsidiaryCompanyServer.Click
        DoStep03RetrieveCompanyFromSubsidiaryCompanyServer()
    End Sub

    Private Sub btnSaveStep3Setting_Click(sender As Object, e As EventArgs) Handles btnSaveStep3Setting.Click
        DoStep03RegisterClientSocket()
    End Sub

    ''' <summary>
    ''' Returns the live headquarters login result; DoStep01TestLogin also sets the status labels,
    ''' which btnVerify_Click then overwrites with its summary.
    ''' </summary>
    Private Function VerifyStep1() As Boolean
        'Check is ok to login
        VerifyStep1 = False
        VerifyStep1 = DoStep01TestLogin()

    End Function

    ''' <summary>
    ''' Returns the live subsidiary login result, with the same status-label side effect as
    ''' VerifyStep1.
    ''' </summary>
    Private Function VerifyStep2() As Boolean
        'Check is ok to login
        VerifyStep2 = False
        VerifyStep2 = DoStep02TestLogin()

    End Function

    ''' <summary>
    ''' Checks only that a socket ID is stored locally; it does not contact either server.
    ''' </summary>
    Private Function VerifyStep3() As Boolean
        VerifyStep3 = False
        VerifyStep3 = (Not (SmartClientEmbeddedDB.Instance.AcClientSocketID = String.Empty))

    End Function

    ''' <summary>
    ''' Clears all three result selectors, then sets index 0 for a passed step and 1 for a failed
    ''' one. All three checks run even after one fails.
    ''' </summary>
    Private Sub btnVerify_Click(sender As Object, e As EventArgs) Handles btnVerify.Click

        txtStep1Result.SelectedIndex = -1
        txtStep2Result.SelectedIndex = -1
        txtStep3Result.SelectedIndex = -1


        'Step1
        If VerifyStep1() Then
            txtStep1Result.SelectedIndex = 0
        Else
            txtStep1Result.SelectedIndex = 1
        End If

        'Step2
        If VerifyStep2() Then
            txtStep2Result.SelectedIndex = 0
        Else
            txtStep2Result.SelectedIndex = 1
        End If

        'Step3
        If VerifyStep3() Then
            txtStep3Result.SelectedIndex = 0
        Else
            txtStep3Result.SelectedIndex = 1
        End If

        ' And is used rather than AndAlso, so every comparison is evaluated. For example, results
        ' 0, 0, 1 give the red message, and only 0, 0, 0 gives the green one.
        If txtStep1Result.SelectedIndex = 0 And txtStep2Result.SelectedIndex = 0 And txtStep3Result.SelectedIndex = 0 Then
            RefreshLabelStatus("All steps verified successfully. The data synchronization should be able to work now.", True)
        Else
            RefreshLabelStatus("Some steps verified failed. The data synchronization will not able to work until all verification pass.", False)
        End If
    End Sub

End Class
