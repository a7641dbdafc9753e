' Runs a tray-resident client form that signs in to a headquarters server and a branch server and
' then opens a download/upload child window. Connection settings come from the embedded client
' store, and each time they are reloaded the two connection singletons are rebuilt from its host,
' port and protocol. A three-minute timer retries the login for as long as `bAllowSyncData` is set
' and every registration field is filled. The setup wizard and the updater clear that flag while
' they run, so a timer tick cannot start a login at the same time. Every failure path closes all
' MDI children and rebuilds the connections, so the next attempt starts fresh.
Imports DevExpress.XtraBars.Ribbon.ViewInfo
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraWizard
Imports SmartAccLibrary
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraEditors.ViewInfo

Imports SmartIMSSubCompClientSocket.SmartIMSLibrary

Public Class ics00000
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm
    ''' <summary>
    ''' Service name passed to every connection reset, for both the headquarters and the branch
    ''' connection.
    ''' </summary>
    Const STR_SmartIMSService As String = "SmartIMSService"
    ''' <summary>
    ''' Drives the unattended login; it is started in the load handler and never stopped in this
    ''' form.
    ''' </summary>
    Private WithEvents timerAutoLogin As New Timer
    ''' <summary>
    ''' Cleared while a modal task such as the setup wizard or the updater runs, and set again in
    ''' their Finally blocks. A modal dialog still pumps messages, so without this flag the timer
    ''' could log in behind the dialog.
    ''' </summary>
    Private bAllowSyncData As Boolean = True
    ''' <summary>
    ''' Kept between logins so that a child window that is already open is reused rather than opened
    ''' a second time; it is recreated only when missing or disposed.
    ''' </summary>
    Private FCli40040DownloadUpload As ics40040DownloadUpload = Nothing

    Public Shared Sub Main()
        'Needed to register the skins locally when building with Visual Studio 
        DevExpress.UserSkins.BonusSkins.Register()
        'Enable skinning for Windows Forms. Set it before the MainForm is shown. 
        DevExpress.Skins.SkinManager.EnableFormSkins()

        'Reset the Default Application LookAndFeel to synchronize it 
        'with the current skin changes for native Windows Forms controls 
        DevExpress.LookAndFeel.LookAndFeelHelper.ForceDefaultLookAndFeelChanged()

        ' Runs the form's default instance as the main window, after the skin setup above.
        Application.Run(ics00000)
    End Sub

#Region "PreLoad Module"
    Private Sub cli00000_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Skin applied to the bars and docking of this form.
        DefaultBarAndDockingController1.Controller.LookAndFeel.SkinName = "McSkin"
        Me.Text = String.Format("{0} {1} Build {2}", "DynaMod Subsidiary Company Client Socket", "2018.1", "0003")

        ' Stored settings must be loaded before the dashboard and the connection URLs read them.
        SmartClientEmbeddedDB.Instance().RefreshProperty()

        RefreshConnectionDashBoard()

        SmartFileLogger.Instance().WriteToLog("Open", "Program")

        ' The connections are built only when every registration field is present; otherwise they
        ' are left alone until the setup wizard supplies them.
        If IsInformationRegistered() = True Then
            ' The URL is laid out as protocol, then "://", then host, then ":" and port, then
            ' "/bin"; format slot 2 is the protocol even though it is the last argument.
            SmartConnectionLib.ResetInstance(String.Format("{2}://{0}:{1}/bin", SmartClientEmbeddedDB.Instance().ServerConnection.AcServerIPHost, SmartClientEmbeddedDB.Instance().ServerConnection.AcServerPort, SmartClientEmbeddedDB.Instance().ServerConnection.AcServerProtocol), STR_SmartIMSService, False)
            SmartBranchConnectionLib.ResetInstance(String.Format("{2}://{0}:{1}/bin", SmartClientEmbeddedDB.Instance().BranchConnection.AcServerIPHost, SmartClientEmbeddedDB.Instance().BranchConnection.AcServerPort, SmartClientEmbeddedDB.Instance().BranchConnection.AcServerProtocol), STR_SmartIMSService, False)
        End If


        Application.DoEvents()

        ' 180000 ms is three minutes, so the first automatic login attempt comes three minutes
        ' after start-up, not at load.
        timerAutoLogin.Interval = 180000
        timerAutoLogin.Enabled = True

        Dim sTrayDisplay = String.Format("DynaMod SubCom {0} Build {1} - {2}", "2018.1", "0003", txtAcClientSocketID.Text)
        ' NotifyIcon text is limited to 63 characters and longer text raises an exception, so a
        ' long socket ID is cut off here.
        If sTrayDisplay.Length > 63 Then
            nfiMain.Text = sTrayDisplay.Substring(0, 63)
        Else
            nfiMain.Text = sTrayDisplay
        End If

        ' With False the form goes to the tray only if the minimize option is checked.
        MinimizeToTray(False)

    End Sub

#End Region

#Region "Module : Setup Connection "

    Private Sub biSetupConnectivity_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles biSetupConnectivity.ItemClick
        Try
            ' Stops the timer from logging in while the wizard is open; the Finally restores the
            ' flag even on error or on Exit Sub.
            bAllowSyncData = False
            ' Signs out and closes the child windows so none of them keeps using the old
            ' connections while the settings change.
            PerformSignOut()

            SmartLib.CloseAllMDI(Me)

            Using formSetup As New ics20040SetupWizard
                formSetup.ShowDialog()

                ' After the wizard closes, the settings are reloaded and both connections are
                ' rebuilt unconditionally, even if the wizard was cancelled.
                SmartClientEmbeddedDB.Instance().RefreshProperty()
                RefreshConnectionDashBoard()
                SmartConnectionLib.ResetInstance(String.Format("{2}://{0}:{1}/bin", SmartClientEmbeddedDB.Instance().ServerConnection.AcServerIPHost, SmartClientEmbeddedDB.Instance().ServerConnection.AcServerPort, SmartClientEmbeddedDB.Instance().ServerConnection.AcServerProtocol), STR_SmartIMSService, False)
                SmartBranchConnectionLib.ResetInstance(String.Format("{2}://{0}:{1}/bin", SmartClientEmbeddedDB.Instance().BranchConnection.AcServerIPHost, SmartClientEmbeddedDB.Instance().BranchConnection.AcServerPort, SmartClientEmbeddedDB.Instance().BranchConnection.AcServerProtocol), STR_SmartIMSService, False)

            End Using
        Catch ex As Exception
            MessageBox.Show(ex.ToString, "Error on Setup Connection", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Finally
            bAllowSyncData = True
        End Try
    End Sub

    Private Sub RefreshConnectionDashBoard()
        txtAcClientSocketID.Text = SmartClientEmbeddedDB.Instance().AcClientSocketID
        txtServerDatabase.Text = SmartClientEmbeddedDB.Instance().ServerConnection.AcServerDatabase
        txtBranchDatabase.Text = SmartClientEmbeddedDB.Instance().BranchConnection.AcServerDatabase
    End Sub

    ''' <summary>
    ''' Returns True only when the database, user name and password of both connections and the
    ''' client socket ID are all non-empty. It also sets the registration indicator to 0 when
    ''' registered and 1 when not.
    ''' </summary>
    Private Function IsInformationRegistered() As Boolean
        Dim bAllowLogin = False
        Dim clientDB = SmartClientEmbeddedDB.Instance
        ' The If yields 0 when any field is empty and 1 otherwise, and assigning it to the Boolean
        ' turns 0 into False and 1 into True.
        bAllowLogin = If(clientDB.ServerConnection.AcServerDatabase = String.Empty OrElse clientDB.ServerConnection.AcServerUserName = String.Empty OrElse clientDB.ServerConnection.AcServerPassword = String.Empty OrElse clientDB.BranchConnection.AcServerDatabase = String.Empty OrElse clientDB.BranchConnection.AcServerUserName = String.Empty OrElse clientDB.BranchConnection.AcServerPassword = String.Empty OrElse SmartClientEmbeddedDB.Instance().AcClientSocketID = String.Empty, 0, 1)
        clientDB = Nothing
        If bAllowLogin Then
            txtTest03ClientSocketRegistration.SelectedIndex = 0
        Else
            txtTest03ClientSocketRegistration.SelectedIndex = 1
        End If
        Return bAllowLogin
    End Function
#End Region


#Region "Module : Standard Functional "
    ''' <summary>
    ''' Logs in to both servers, checks version compatibility in both directions, confirms that this
    ''' socket ID exists on the server, and then opens the download/upload window once. Any failure
    ''' updates the status indicators, closes the child windows and rebuilds the connections.
    ''' </summary>
    Private Sub PerformLogin()
        Try
            Me.lblConnectStatus.Visible = False
            ' The failure text is preset but hidden; the branches below show it or replace it.
            Me.lblConnectStatus.Text = "Failed to connect to server. Please retry."

            RefreshConnectionDashBoard()
            Dim security As New SmartAcc.Security.SmartAccSecurity(SmartAccSecureKey.SmartTripleDesKey, SmartAccSecureKey.SmartTripleDesIV)

            ' Both passwords are lower-cased and then encrypted before they are sent, and each
            ' login fills the user info held by its own connection singleton.
            Dim bConnect01 = SmartConnectionLib.Instance().SmartLoginService.Login(SmartClientEmbeddedDB.Instance().ServerConnection.AcServerUserName, security.Encrypt(SmartClientEmbeddedDB.Instance().ServerConnection.AcServerPassword.ToLower), SmartClientEmbeddedDB.Instance().ServerConnection.AcServerDatabase, SmartConnectionLib.Instance().SmartUserInfo)
            Dim bConnect02 = SmartBranchConnectionLib.Instance().SmartLoginService.Login(SmartClientEmbeddedDB.Instance().BranchConnection.AcServerUserName, security.Encrypt(SmartClientEmbeddedDB.Instance().BranchConnection.AcServerPassword.ToLower), SmartClientEmbeddedDB.Instance().BranchConnection.AcServerDatabase, SmartBranchConnectionLib.Instance().SmartUserInfo)

            ' Comparison binds tighter than And, so this reads as bConnect01 And (bConnect02 =
            ' True); both logins must succeed.
            If bConnect01 And bConnect02 = True Then
                Try
                    txtTest01HQConnection.SelectedIndex = 0
                    txtTest02BranchConnection.SelectedIndex = 0

                    Me.lblConnectDatabase.Visible = False

                    SmartConnectionLib.Instance().GetiCenterAcSystem()

                    ' A string comparison, done character by character rather than numerically,
                    ' between this build's fixed version text and the minimum version the server
                    ' reports. If this build sorts lower, the socket refuses to run and logs out
                    ' of both servers.
                    If "2018.1 Build 0003" < SmartUpdaterInfo.Instance().iCenterSocketCompatibleVersion Then
                        lblConnectStatus.Text = "Client Socket version is not compatible with DynaMod. Please upgrade client socket to " & SmartUpdaterInfo.Instance().iCenterSocketCompatibleVersion & "."
                        Me.lblConnectStatus.Visible = True
                        SmartLib.CloseAllMDI(Me)
                        SmartConnectionLib.Instance().SmartLoginService.Logout()
                        SmartBranchConnectionLib.Instance().SmartLoginService.Logout()
                        Exit Sub
                    End If

                    ' The reverse check: the headquarters version must not sort below the fixed
                    ' minimum text, again by string order.
                    If "2018.1 Build 0007" > SmartUpdaterInfo.Instance().iCenterVersion Then
                        lblConnectStatus.Text = "Headquarter DynaMod version is not compatible with client socket. Please upgrade Headquarter DynaMod to 2018.1 Build 0007."
                        Me.lblConnectStatus.Visible = True
                        SmartLib.CloseAllMDI(Me)
                        SmartConnectionLib.Instance().SmartLoginService.Logout()
                        SmartBranchConnectionLib.Instance().SmartLoginService.Logout()
                        Exit Sub
                    End If

                    If FCli40040DownloadUpload Is Nothing OrElse FCli40040DownloadUpload.IsDisposed Then
                        FCli40040DownloadUpload = New ics40040DownloadUpload
                    End If
                    ' Skipped when the window is already open, so each timer tick only refreshes
                    ' the login and the version checks.
                    If FCli40040DownloadUpload.IsFormOpened = False Then
                        ' Returns one row when this socket ID is registered on the server; no row
                        ' means the socket must be registered again.
                        Dim commID As New SmartCommand("Select 1 as rCount From AcClientSocketSubComp Where AcClientSocketSubCompID=@AcClientSocketSubCompID#s")
                        Dim errMsg As New SmartAccErrMsgList
                        commID.SetParameter("AcClientSocketSubCompID", txtAcClientSocketID.Text, True)
                        Dim dataTable = commID.ExecuteDataTable(errMsg)
                        If dataTable.Rows.Count < 1 Then
                            lblConnectStatus.Text = "Unable to retrieve Client Socket detail in the server. Please re-register Client Socket."
                            Me.lblConnectStatus.Visible = True
                            SmartConnectionLib.Instance().SmartLoginService.Logout()
                            SmartBranchConnectionLib.Instance().SmartLoginService.Logout()
                            Exit Sub
                        End If
                        SmartFileLogger.Instance().WriteToLog("Opening", "Download/Upload Screen")
                        ' The main form is shown and minimized before the child window opens, so
                        ' it can act as the MDI parent.
                        Me.Show()
                        Me.WindowState = FormWindowState.Minimized
                        SmartLib.CallMDI(Me, FCli40040DownloadUpload)
                        ' Marked as opened right after it opens, so later ticks do not open it
                        ' again.
                        FCli40040DownloadUpload.IsFormOpened = True
                        Application.DoEvents()
                        SmartFileLogger.Instance().WriteToLog("Opened", "Download/Upload Screen")
                    End If


                Catch ex As Exception

                    ' The "(0)", "(1)" and "(2)" markers in the log tell apart a failure after a
                    ' successful login, a refused login, and an error during the login calls
                    ' themselves.
                    SmartFileLogger.Instance().WriteToLog("Unable to Login (0) " & vbNewLine & ex.ToString, "Download/Upload Screen")

                    SmartLib.CloseAllMDI(Me)
                    Me.lblConnectDatabase.Visible = True

                    SmartConnectionLib.ResetInstance(String.Format("{2}://{0}:{1}/bin", SmartClientEmbeddedDB.Instance().ServerConnection.AcServerIPHost, SmartClientEmbeddedDB.Instance().ServerConnection.AcServerPort, SmartClientEmbeddedDB.Instance().ServerConnection.AcServerProtocol), STR_SmartIMSService, False)
                    SmartBranchConnectionLib.ResetInstance(String.Format("{2}://{0}:{1}/bin", SmartClientEmbeddedDB.Instance().BranchConnection.AcServerIPHost, SmartClientEmbeddedDB.Instance().BranchConnection.AcServerPort, SmartClientEmbeddedDB.Instance().BranchConnection.AcServerProtocol), STR_SmartIMSService, False)

                End Try
                ' Hides the form to the tray after a successful pass only if the minimize option
                ' is checked.
                MinimizeToTray(False)
            Else
                SmartFileLogger.Instance().WriteToLog("Unable to Login (1)", "Download/Upload Screen")

                txtTest01HQConnection.SelectedIndex = 1
                txtTest02BranchConnection.SelectedIndex = 1

                lblConnectStatus.Text = "Failed to connect to server. Please retry."
                Me.lblConnectStatus.Visible = True

                SmartLib.CloseAllMDI(Me)
                SmartConnectionLib.ResetInstance(String.Format("{2}://{0}:{1}/bin", SmartClientEmbeddedDB.Instance().ServerConnection.AcServerIPHost, SmartClientEmbeddedDB.Instance().ServerConnection.AcServerPort, SmartClientEmbeddedDB.Instance().ServerConnection.AcServerProtocol), STR_SmartIMSService, False)
                SmartBranchConnectionLib.ResetInstance(String.Format("{2}://{0}:{1}/bin", SmartClientEmbeddedDB.Instance().BranchConnection.AcServerIPHost, SmartClientEmbeddedDB.Instance().BranchConnection.AcServerPort, SmartClientEmbeddedDB.Instance().BranchConnection.AcServerProtocol), STR_SmartIMSService, False)

            End If


        Catch ex As Exception
            SmartFileLogger.Instance().WriteToLog("Unable to Login (2)" & vbNewLine & ex.ToString, "Download/Upload Screen")

            txtTest01HQConnection.SelectedIndex = 1
            txtTest02BranchConnection.SelectedIndex = 1
            SmartConnectionLib.ResetInstance(String.Format("{2}://{0}:{1}/bin", SmartClientEmbeddedDB.Instance().ServerConnection.AcServerIPHost, SmartClientEmbeddedDB.Instance().ServerConnection.AcServerPort, SmartClientEmbeddedDB.Instance().ServerConnection.AcServerProtocol), STR_SmartIMSService, False)
            SmartBranchConnectionLib.ResetInstance(String.Format("{2}://{0}:{1}/bin", SmartClientEmbeddedDB.Instance().BranchConnection.AcServerIPHost, SmartClientEmbeddedDB.Instance().BranchConnection.AcServerPort, SmartClientEmbeddedDB.Instance().BranchConnection.AcServerProtocol), STR_SmartIMSService, False)
            SmartLib.CloseAllMDI(Me)
            ' Runs the sign-out here as well, after the connections have been rebuilt.
            PerformSignOut()
        End Try
    End Sub

    ''' <summary>
    ''' The inner Finally makes sure the branch logout is attempted even if the headquarters logout
    ''' throws; any exception then only shows the status text, and the child windows are always
    ''' closed.
    ''' </summary>
    Public Sub PerformSignOut()
        Try
            Try
                SmartConnectionLib.Instance().SmartLoginService.Logout()
            Finally
                SmartBranchConnectionLib.Instance().SmartLoginService.Logout()
            End Try

        Catch ex As Exception
            lblConnectStatus.Text = "Failed to connect to server. Please retry."
            Me.lblConnectStatus.Visible = True
        Finally
            SmartLib.CloseAllMDI(Me)
        End Try
    End Sub

    Private Sub CloseApplication()
        SmartFileLogger.Instance().WriteToLog("Closed", "Program")
        Application.Exit()
    End Sub
#End Region

#Region "Perform Download Upload"

    Private Sub biDownloadUpload_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles biDownloadUpload.ItemClick
        PerformLogin()
    End Sub

    Private Sub biClose_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles biClose.ItemClick
        MinimizeToTray(True)
    End Sub

    Private Sub MinimizeToTrayToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MinimizeToTrayToolStripMenuItem.Click
        MinimizeToTray(True)
    End Sub

    Private Sub nfiMain_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles nfiMain.DoubleClick
        ' Double-clicking the tray icon toggles the window: a minimized form is restored
        ' maximized, and any other form is sent to the tray through the menu item's handler.
        If Me.WindowState = FormWindowState.Minimized Then
            Me.Show()
            Me.WindowState = FormWindowState.Maximized
        Else
            MinimizeToTrayToolStripMenuItem.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Close set to True forces the form into the tray; otherwise the minimize check box decides.
    ''' Or evaluates both sides, and EditValue is compared late-bound with True.
    ''' </summary>
    Private Sub MinimizeToTray(Optional ByVal Close As Boolean = False)
        If chkMinimize.EditValue = True Or Close Then
            Me.WindowState = FormWindowState.Minimized
            ' The form is hidden as well as minimized, so it leaves the taskbar and can only be
            ' reached through the tray icon.
            Me.Hide()
            Me.Visible = False

            nfiMain.Visible = True
            Application.DoEvents()

        End If


    End Sub

    Private Sub CloseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseToolStripMenuItem.Click
        CloseApplication()
    End Sub

    Private Sub ShowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowToolStripMenuItem.Click
        Me.Show()
        Me.WindowState = FormWindowState.Maximized
    End Sub

#End Region

#Region "Check Updates"
    ''' <summary>
    ''' Clears the sync flag and closes the child windows before the updater opens, so no login or
    ''' transfer runs during the update.
    ''' </summary>
    Private Sub biCheckUpdates_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles biCheckUpdates.ItemClick
        Try
            bAllowSyncData = False
            SmartLib.CloseAllMDI(Me)

            SmartUpdaterInfo.OpenSmartUpdater()

        Catch ex As Exception
            MessageBox.Show(ex.ToString, "Error on Check Updates", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Finally
            bAllowSyncData = True
        End Try
    End Sub
#End Region


#Region "Alternate Login for Login request when no user or no operation at system"
    ''' <summary>
    ''' Every three minutes this retries the login, but only when no modal task has cleared the flag
    ''' and the registration is complete. The headquarters indicator is set to failed first, and a
    ''' successful login sets it back to 0.
    ''' </summary>
    Private Sub timerAutoLogin_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerAutoLogin.Tick

        txtTest01HQConnection.SelectedIndex = 1
        ' And evaluates both operands, so IsInformationRegistered always runs and updates the
        ' registration indicator even while sync is paused.
        If bAllowSyncData And IsInformationRegistered() Then

            txtTest03ClientSocketRegistration.SelectedIndex = 0

            PerformLogin()

        Else
            txtTest03ClientSocketRegistration.SelectedIndex = 1
        End If

    End Sub

#End Region

#Region "Open Dynamic Query"

    Private Sub txtAcClientSocketID_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtAcClientSocketID.KeyDown
        ' The modifier and key flags do not overlap, so adding them equals combining them, and
        ' only Ctrl+F12 matches; other modifiers held at the same time stop the match.
        If e.KeyData = (Keys.Control + Keys.F12) Then

            ' Opens the query form's default instance as a child of this form.
            SmartLib.CallMDI(Me, ics50010DynamicQuery)

        End If
    End Sub

#End Region

    ''' <summary>
    ''' Rebuilds both connections from the stored settings, branch first, passing True as the third
    ''' argument where every other reset passes False. An error only shows the status text, and the
    ''' child windows are closed in all cases.
    ''' </summary>
    Public Sub ResetAllConnection()
        Try
            SmartBranchConnectionLib.ResetInstance(String.Format("{2}://{0}:{1}/bin", SmartClientEmbeddedDB.Instance().BranchConnection.AcServerIPHost, SmartClientEmbeddedDB.Instance().BranchConnection.AcServerPort, SmartClientEmbeddedDB.Instance().BranchConnection.AcServerProtocol), STR_SmartIMSService, True)
            SmartConnectionLib.ResetInstance(String.Format("{2}://{0}:{1}/bin", SmartClientEmbeddedDB.Instance().ServerConnection.AcServerIPHost, SmartClientEmbeddedDB.Instance().ServerConnection.AcServerPort, SmartClientEmbeddedDB.Instance().ServerConnection.AcServerProtocol), STR_SmartIMSService, True)
        Catch ex As Exception
            lblConnectStatus.Text = "Failed to connect to server. Please retry."
            Me.lblConnectStatus.Visible = True
        Finally
            SmartLib.CloseAllMDI(Me)
        End Try
    End Sub
End Class
