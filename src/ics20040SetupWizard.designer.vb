<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ics20040SetupWizard
    Inherits smartScreenBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ics20040SetupWizard))
        Me.wzMain = New DevExpress.XtraWizard.WizardControl()
        Me.WelcomeWizardPage1 = New DevExpress.XtraWizard.WelcomeWizardPage()
        Me.wpStep01 = New DevExpress.XtraWizard.WizardPage()
        Me.lblConnectStatus = New DevExpress.XtraEditors.LabelControl()
        Me.txtEnableLogActivity = New DevExpress.XtraEditors.CheckEdit()
        Me.cbDatabase = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.btnTestLogin = New DevExpress.XtraEditors.SimpleButton()
        Me.btnRetrieveDatabaseListing = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl11 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        Me.tbUserName = New DevExpress.XtraEditors.TextEdit()
        Me.tbPassword = New DevExpress.XtraEditors.TextEdit()
        Me.btnSaveStep01 = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.txtAcServerPort = New DevExpress.XtraEditors.SpinEdit()
        Me.txtAcServerIPHost = New DevExpress.XtraEditors.TextEdit()
        Me.txtAcServerProtocol = New DevExpress.XtraEditors.RadioGroup()
        Me.CompletionWizardPage1 = New DevExpress.XtraWizard.CompletionWizardPage()
        Me.LabelControl26 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl25 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl24 = New DevExpress.XtraEditors.LabelControl()
        Me.lblConnectStatus4 = New DevExpress.XtraEditors.LabelControl()
        Me.btnVerify = New DevExpress.XtraEditors.SimpleButton()
        Me.txtStep3Result = New DevExpress.XtraEditors.RadioGroup()
        Me.txtStep2Result = New DevExpress.XtraEditors.RadioGroup()
        Me.txtStep1Result = New DevExpress.XtraEditors.RadioGroup()
        Me.wzStep02 = New DevExpress.XtraWizard.WizardPage()
        Me.gcStockInformation = New DevExpress.XtraEditors.GroupControl()
        Me.chkCopyIfChangeStockPrice5 = New DevExpress.XtraEditors.CheckEdit()
        Me.chkCopyIfChangeStockPrice4 = New DevExpress.XtraEditors.CheckEdit()
        Me.chkCopyIfChangeStockPrice3 = New DevExpress.XtraEditors.CheckEdit()
        Me.chkCopyIfChangeStockPrice2 = New DevExpress.XtraEditors.CheckEdit()
        Me.chkCopyIfChangeStockPrice1 = New DevExpress.XtraEditors.CheckEdit()
        Me.chkCopyIfChangeStockCost = New DevExpress.XtraEditors.CheckEdit()
        Me.LabelControl12 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.chkCopyIfNewStockPrice5 = New DevExpress.XtraEditors.CheckEdit()
        Me.chkCopyIfNewStockPrice4 = New DevExpress.XtraEditors.CheckEdit()
        Me.chkCopyIfNewStockPrice3 = New DevExpress.XtraEditors.CheckEdit()
        Me.chkCopyIfNewStockPrice2 = New DevExpress.XtraEditors.CheckEdit()
        Me.chkCopyIfNewStockPrice1 = New DevExpress.XtraEditors.CheckEdit()
        Me.chkCopyIfNewStockCost = New DevExpress.XtraEditors.CheckEdit()
        Me.cbLocalDatabase = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.btnLocalTestLogin = New DevExpress.XtraEditors.SimpleButton()
        Me.btnLocalRetrieveDatabaseListing = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.tbLocalUserName = New DevExpress.XtraEditors.TextEdit()
        Me.tbLocalPassword = New DevExpress.XtraEditors.TextEdit()
        Me.btnSaveStep02 = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.txtLocalAcServerPort = New DevExpress.XtraEditors.SpinEdit()
        Me.txtLocalAcServerIPHost = New DevExpress.XtraEditors.TextEdit()
        Me.txtLocalAcServerProtocol = New DevExpress.XtraEditors.RadioGroup()
        Me.lblConnectStatus2 = New DevExpress.XtraEditors.LabelControl()
        Me.wzStep03 = New DevExpress.XtraWizard.WizardPage()
        Me.btnRetrieveCompanyFromSubsidiaryCompanyServer = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl13 = New DevExpress.XtraEditors.LabelControl()
        Me.cboAcCompanyIDSubsidiary = New DevExpress.XtraEditors.LookUpEdit()
        Me.lblConnectStatus3 = New DevExpress.XtraEditors.LabelControl()
        Me.btnRetrieveCompanyFromHeadquarterServer = New DevExpress.XtraEditors.SimpleButton()
        Me.btnSaveStep3Setting = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl22 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl19 = New DevExpress.XtraEditors.LabelControl()
        Me.cboAcCompanyID = New DevExpress.XtraEditors.LookUpEdit()
        Me.txtAcClientSocketSubCompID = New DevExpress.XtraEditors.TextEdit()
        CType(Me.wzMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.wzMain.SuspendLayout()
        Me.wpStep01.SuspendLayout()
        CType(Me.txtEnableLogActivity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbDatabase.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbUserName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbPassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAcServerPort.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAcServerIPHost.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAcServerProtocol.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CompletionWizardPage1.SuspendLayout()
        CType(Me.txtStep3Result.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStep2Result.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStep1Result.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.wzStep02.SuspendLayout()
        CType(Me.gcStockInformation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gcStockInformation.SuspendLayout()
        CType(Me.chkCopyIfChangeStockPrice5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCopyIfChangeStockPrice4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCopyIfChangeStockPrice3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCopyIfChangeStockPrice2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCopyIfChangeStockPrice1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCopyIfChangeStockCost.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCopyIfNewStockPrice5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCopyIfNewStockPrice4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCopyIfNewStockPrice3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCopyIfNewStockPrice2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCopyIfNewStockPrice1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCopyIfNewStockCost.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbLocalDatabase.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbLocalUserName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbLocalPassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLocalAcServerPort.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLocalAcServerIPHost.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLocalAcServerProtocol.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.wzStep03.SuspendLayout()
        CType(Me.cboAcCompanyIDSubsidiary.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAcCompanyID.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAcClientSocketSubCompID.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'wzMain
        '
        Me.wzMain.Controls.Add(Me.WelcomeWizardPage1)
        Me.wzMain.Controls.Add(Me.wpStep01)
        Me.wzMain.Controls.Add(Me.CompletionWizardPage1)
        Me.wzMain.Controls.Add(Me.wzStep02)
        Me.wzMain.Controls.Add(Me.wzStep03)
        Me.wzMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wzMain.Location = New System.Drawing.Point(0, 0)
        Me.wzMain.Name = "wzMain"
        Me.wzMain.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.WelcomeWizardPage1, Me.wpStep01, Me.wzStep02, Me.wzStep03, Me.CompletionWizardPage1})
        Me.wzMain.Size = New System.Drawing.Size(777, 573)
        '
        'WelcomeWizardPage1
        '
        Me.WelcomeWizardPage1.IntroductionText = "This screen enabled you to configure connectivity to Headquarter DynaMod Server So" &
    "cket, Subsidiary Company DynaMod Database, and also Registration of Client Socke" &
    "t for data synchronization process."
        Me.WelcomeWizardPage1.Name = "WelcomeWizardPage1"
        Me.WelcomeWizardPage1.Size = New System.Drawing.Size(560, 441)
        '
        'wpStep01
        '
        Me.wpStep01.Controls.Add(Me.lblConnectStatus)
        Me.wpStep01.Controls.Add(Me.txtEnableLogActivity)
        Me.wpStep01.Controls.Add(Me.cbDatabase)
        Me.wpStep01.Controls.Add(Me.btnTestLogin)
        Me.wpStep01.Controls.Add(Me.btnRetrieveDatabaseListing)
        Me.wpStep01.Controls.Add(Me.LabelControl11)
        Me.wpStep01.Controls.Add(Me.LabelControl10)
        Me.wpStep01.Controls.Add(Me.LabelControl9)
        Me.wpStep01.Controls.Add(Me.tbUserName)
        Me.wpStep01.Controls.Add(Me.tbPassword)
        Me.wpStep01.Controls.Add(Me.btnSaveStep01)
        Me.wpStep01.Controls.Add(Me.LabelControl5)
        Me.wpStep01.Controls.Add(Me.LabelControl4)
        Me.wpStep01.Controls.Add(Me.txtAcServerPort)
        Me.wpStep01.Controls.Add(Me.txtAcServerIPHost)
        Me.wpStep01.Controls.Add(Me.txtAcServerProtocol)
        Me.wpStep01.DescriptionText = "Please fill in the below information in order to connect to your Headquarter DynaM" &
    "od Server Socket."
        Me.wpStep01.Name = "wpStep01"
        Me.wpStep01.Size = New System.Drawing.Size(745, 430)
        Me.wpStep01.Text = "Step 1 of 3: Connect to Your Headquarter DynaMod Server Socket"
        '
        'lblConnectStatus
        '
        Me.lblConnectStatus.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblConnectStatus.Appearance.ForeColor = System.Drawing.Color.Maroon
        Me.lblConnectStatus.Location = New System.Drawing.Point(26, 400)
        Me.lblConnectStatus.Name = "lblConnectStatus"
        Me.lblConnectStatus.Size = New System.Drawing.Size(53, 13)
        Me.lblConnectStatus.TabIndex = 111
        Me.lblConnectStatus.Text = "Message:"
        '
        'txtEnableLogActivity
        '
        Me.txtEnableLogActivity.Location = New System.Drawing.Point(24, 336)
        Me.txtEnableLogActivity.Name = "txtEnableLogActivity"
        Me.txtEnableLogActivity.Properties.Caption = "Enable Log"
        Me.txtEnableLogActivity.Properties.ValueChecked = "Y"
        Me.txtEnableLogActivity.Properties.ValueUnchecked = "N"
        Me.txtEnableLogActivity.Size = New System.Drawing.Size(75, 19)
        Me.txtEnableLogActivity.TabIndex = 9
        Me.txtEnableLogActivity.TabStop = False
        Me.txtEnableLogActivity.ToolTip = "Log file for your process will be created if this option checked."
        Me.txtEnableLogActivity.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Hand
        Me.txtEnableLogActivity.ToolTipTitle = "Enable Log"
        '
        'cbDatabase
        '
        Me.cbDatabase.Location = New System.Drawing.Point(264, 153)
        Me.cbDatabase.Name = "cbDatabase"
        Me.cbDatabase.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbDatabase.Properties.DropDownRows = 20
        Me.cbDatabase.Properties.Sorted = True
        Me.cbDatabase.Size = New System.Drawing.Size(183, 20)
        Me.cbDatabase.TabIndex = 3
        Me.cbDatabase.ToolTip = "Choose your desired database for data scynchronization with your Headquater DynaM" &
    "od"
        Me.cbDatabase.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Hand
        Me.cbDatabase.ToolTipTitle = "List of DynaMod Databases"
        '
        'btnTestLogin
        '
        Me.btnTestLogin.Image = My.Resources.Resources.data_connection_32
        Me.btnTestLogin.Location = New System.Drawing.Point(264, 249)
        Me.btnTestLogin.Name = "btnTestLogin"
        Me.btnTestLogin.Size = New System.Drawing.Size(183, 44)
        Me.btnTestLogin.TabIndex = 6
        Me.btnTestLogin.Text = "Test Login"
        Me.btnTestLogin.ToolTip = "Press to test whether your input of User Name and Password are able to login to Dy" &
    "naMod"
        Me.btnTestLogin.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Hand
        Me.btnTestLogin.ToolTipTitle = "Test Login"
        '
        'btnRetrieveDatabaseListing
        '
        Me.btnRetrieveDatabaseListing.Image = My.Resources.Resources.data_find_32
        Me.btnRetrieveDatabaseListing.Location = New System.Drawing.Point(264, 100)
        Me.btnRetrieveDatabaseListing.Name = "btnRetrieveDatabaseListing"
        Me.btnRetrieveDatabaseListing.Size = New System.Drawing.Size(183, 41)
        Me.btnRetrieveDatabaseListing.TabIndex = 2
        Me.btnRetrieveDatabaseListing.Text = "Retrieve Database"
        Me.btnRetrieveDatabaseListing.ToolTip = "Press to retrieve DynaMod database for synchronize with this Subsidiary Company."
        Me.btnRetrieveDatabaseListing.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Hand
        Me.btnRetrieveDatabaseListing.ToolTipTitle = "Retrieve Database"
        '
        'LabelControl11
        '
        Me.LabelControl11.Location = New System.Drawing.Point(122, 155)
        Me.LabelControl11.Name = "LabelControl11"
        Me.LabelControl11.Size = New System.Drawing.Size(46, 13)
        Me.LabelControl11.TabIndex = 104
        Me.LabelControl11.Text = "Database"
        '
        'LabelControl10
        '
        Me.LabelControl10.Location = New System.Drawing.Point(123, 221)
        Me.LabelControl10.Name = "LabelControl10"
        Me.LabelControl10.Size = New System.Drawing.Size(46, 13)
        Me.LabelControl10.TabIndex = 103
        Me.LabelControl10.Text = "Password"
        '
        'LabelControl9
        '
        Me.LabelControl9.Location = New System.Drawing.Point(122, 191)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(52, 13)
        Me.LabelControl9.TabIndex = 102
        Me.LabelControl9.Text = "User Name"
        '
        'tbUserName
        '
        Me.tbUserName.Location = New System.Drawing.Point(264, 188)
        Me.tbUserName.Name = "tbUserName"
        Me.tbUserName.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tbUserName.Size = New System.Drawing.Size(183, 20)
        Me.tbUserName.TabIndex = 4
        Me.tbUserName.ToolTip = "Enter user name to login to DynaMod"
        Me.tbUserName.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Hand
        Me.tbUserName.ToolTipTitle = "DynaMod User Name"
        '
        'tbPassword
        '
        Me.tbPassword.Location = New System.Drawing.Point(264, 218)
        Me.tbPassword.Name = "tbPassword"
        Me.tbPassword.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.tbPassword.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.tbPassword.Size = New System.Drawing.Size(183, 20)
        Me.tbPassword.TabIndex = 5
        Me.tbPassword.ToolTip = "Enter password to login to DynaMod"
        Me.tbPassword.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Hand
        Me.tbPassword.ToolTipTitle = "DynaMod Password"
        '
        'btnSaveStep01
        '
        Me.btnSaveStep01.Image = CType(resources.GetObject("btnSaveStep01.Image"), System.Drawing.Image)
        Me.btnSaveStep01.Location = New System.Drawing.Point(264, 308)
        Me.btnSaveStep01.Name = "btnSaveStep01"
        Me.btnSaveStep01.Size = New System.Drawing.Size(183, 47)
        Me.btnSaveStep01.TabIndex = 7
        Me.btnSaveStep01.Text = "Save Setting"
        Me.btnSaveStep01.ToolTip = "Save your current page setting."
        Me.btnSaveStep01.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Hand
        Me.btnSaveStep01.ToolTipTitle = "Save Setting"
        '
        'LabelControl5
        '
        Me.LabelControl5.Location = New System.Drawing.Point(123, 73)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(60, 13)
        Me.LabelControl5.TabIndex = 99
        Me.LabelControl5.Text = "Port Number"
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(122, 40)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(114, 13)
        Me.LabelControl4.TabIndex = 98
        Me.LabelControl4.Text = "IP Address / Host Name"
        '
        'txtAcServerPort
        '
        Me.txtAcServerPort.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtAcServerPort.Location = New System.Drawing.Point(264, 70)
        Me.txtAcServerPort.Name = "txtAcServerPort"
        Me.txtAcServerPort.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.txtAcServerPort.Size = New System.Drawing.Size(91, 20)
        Me.txtAcServerPort.TabIndex = 1
        Me.txtAcServerPort.ToolTip = "DynaMod Server Socket port number. Default is 8000."
        Me.txtAcServerPort.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Hand
        Me.txtAcServerPort.ToolTipTitle = "Port Number"
        '
        'txtAcServerIPHost
        '
        Me.txtAcServerIPHost.Location = New System.Drawing.Point(264, 37)
        Me.txtAcServerIPHost.Name = "txtAcServerIPHost"
        Me.txtAcServerIPHost.Size = New System.Drawing.Size(183, 20)
        Me.txtAcServerIPHost.TabIndex = 0
        Me.txtAcServerIPHost.ToolTip = "Eg: 127.0.0.1/localhost/abc.dyndns.org etc"
        Me.txtAcServerIPHost.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Hand
        Me.txtAcServerIPHost.ToolTipTitle = "DynaMod Server Socket IP Adress/Host Name"
        '
        'txtAcServerProtocol
        '
        Me.txtAcServerProtocol.Location = New System.Drawing.Point(498, 34)
        Me.txtAcServerProtocol.Name = "txtAcServerProtocol"
        Me.txtAcServerProtocol.Properties.Columns = 2
        Me.txtAcServerProtocol.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem("http", "http"), New DevExpress.XtraEditors.Controls.RadioGroupItem("https", "https")})
        Me.txtAcServerProtocol.Size = New System.Drawing.Size(119, 25)
        Me.txtAcServerProtocol.TabIndex = 8
        Me.txtAcServerProtocol.Visible = False
        '
        'CompletionWizardPage1
        '
        Me.CompletionWizardPage1.Controls.Add(Me.LabelControl26)
        Me.CompletionWizardPage1.Controls.Add(Me.LabelControl25)
        Me.CompletionWizardPage1.Controls.Add(Me.LabelControl24)
        Me.CompletionWizardPage1.Controls.Add(Me.lblConnectStatus4)
        Me.CompletionWizardPage1.Controls.Add(Me.btnVerify)
        Me.CompletionWizardPage1.Controls.Add(Me.txtStep3Result)
        Me.CompletionWizardPage1.Controls.Add(Me.txtStep2Result)
        Me.CompletionWizardPage1.Controls.Add(Me.txtStep1Result)
        Me.CompletionWizardPage1.FinishText = "You have successfully completed the wizard. Please ensure verify your settings is " &
    "correct by pressing ""Verify Now"" button."
        Me.CompletionWizardPage1.Name = "CompletionWizardPage1"
        Me.CompletionWizardPage1.Size = New System.Drawing.Size(560, 441)
        '
        'LabelControl26
        '
        Me.LabelControl26.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl26.Location = New System.Drawing.Point(14, 177)
        Me.LabelControl26.Name = "LabelControl26"
        Me.LabelControl26.Size = New System.Drawing.Size(189, 13)
        Me.LabelControl26.TabIndex = 115
        Me.LabelControl26.Text = "Step 3: Client Socket Registration"
        '
        'LabelControl25
        '
        Me.LabelControl25.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl25.Location = New System.Drawing.Point(14, 139)
        Me.LabelControl25.Name = "LabelControl25"
        Me.LabelControl25.Size = New System.Drawing.Size(250, 13)
        Me.LabelControl25.TabIndex = 114
        Me.LabelControl25.Text = "Step 2: Local DynaMod Database Connection"
        '
        'LabelControl24
        '
        Me.LabelControl24.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl24.Location = New System.Drawing.Point(14, 101)
        Me.LabelControl24.Name = "LabelControl24"
        Me.LabelControl24.Size = New System.Drawing.Size(263, 13)
        Me.LabelControl24.TabIndex = 113
        Me.LabelControl24.Text = "Step 1: HQ DynaMod Server Socket Connection"
        '
        'lblConnectStatus4
        '
        Me.lblConnectStatus4.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblConnectStatus4.Appearance.ForeColor = System.Drawing.Color.Maroon
        Me.lblConnectStatus4.Location = New System.Drawing.Point(3, 400)
        Me.lblConnectStatus4.Name = "lblConnectStatus4"
        Me.lblConnectStatus4.Size = New System.Drawing.Size(53, 13)
        Me.lblConnectStatus4.TabIndex = 112
        Me.lblConnectStatus4.Text = "Message:"
        '
        'btnVerify
        '
        Me.btnVerify.Image = My.Resources.Resources.checks_32
        Me.btnVerify.Location = New System.Drawing.Point(297, 219)
        Me.btnVerify.Name = "btnVerify"
        Me.btnVerify.Size = New System.Drawing.Size(172, 56)
        Me.btnVerify.TabIndex = 46
        Me.btnVerify.Text = "Verify Now"
        Me.btnVerify.ToolTip = "Press to verify all input steps."
        Me.btnVerify.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Hand
        Me.btnVerify.ToolTipTitle = "Verify Now"
        '
        'txtStep3Result
        '
        Me.txtStep3Result.Location = New System.Drawing.Point(297, 169)
        Me.txtStep3Result.Name = "txtStep3Result"
        Me.txtStep3Result.Properties.Columns = 2
        Me.txtStep3Result.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem("Y", "OK"), New DevExpress.XtraEditors.Controls.RadioGroupItem("N", "Incomplete")})
        Me.txtStep3Result.Size = New System.Drawing.Size(172, 31)
        Me.txtStep3Result.TabIndex = 45
        '
        'txtStep2Result
        '
        Me.txtStep2Result.Location = New System.Drawing.Point(297, 132)
        Me.txtStep2Result.Name = "txtStep2Result"
        Me.txtStep2Result.Properties.Columns = 2
        Me.txtStep2Result.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem("Y", "OK"), New DevExpress.XtraEditors.Controls.RadioGroupItem("N", "Incomplete")})
        Me.txtStep2Result.Size = New System.Drawing.Size(172, 31)
        Me.txtStep2Result.TabIndex = 44
        '
        'txtStep1Result
        '
        Me.txtStep1Result.Location = New System.Drawing.Point(297, 95)
        Me.txtStep1Result.Name = "txtStep1Result"
        Me.txtStep1Result.Properties.Columns = 2
        Me.txtStep1Result.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem("Y", "OK"), New DevExpress.XtraEditors.Controls.RadioGroupItem("N", "Incomplete")})
        Me.txtStep1Result.Size = New System.Drawing.Size(172, 31)
        Me.txtStep1Result.TabIndex = 43
        '
        'wzStep02
        '
        Me.wzStep02.Controls.Add(Me.gcStockInformation)
        Me.wzStep02.Controls.Add(Me.cbLocalDatabase)
        Me.wzStep02.Controls.Add(Me.btnLocalTestLogin)
        Me.wzStep02.Controls.Add(Me.btnLocalRetrieveDatabaseListing)
        Me.wzStep02.Controls.Add(Me.LabelControl1)
        Me.wzStep02.Controls.Add(Me.LabelControl2)
        Me.wzStep02.Controls.Add(Me.LabelControl3)
        Me.wzStep02.Controls.Add(Me.tbLocalUserName)
        Me.wzStep02.Controls.Add(Me.tbLocalPassword)
        Me.wzStep02.Controls.Add(Me.btnSaveStep02)
        Me.wzStep02.Controls.Add(Me.LabelControl6)
        Me.wzStep02.Controls.Add(Me.LabelControl7)
        Me.wzStep02.Controls.Add(Me.txtLocalAcServerPort)
        Me.wzStep02.Controls.Add(Me.txtLocalAcServerIPHost)
        Me.wzStep02.Controls.Add(Me.txtLocalAcServerProtocol)
        Me.wzStep02.Controls.Add(Me.lblConnectStatus2)
        Me.wzStep02.DescriptionText = "Please fill in the below information in order to connect to your Subsidiary Compan" &
    "y DynaMod Server Socket"
        Me.wzStep02.Name = "wzStep02"
        Me.wzStep02.Size = New System.Drawing.Size(745, 430)
        Me.wzStep02.Text = "Step 2 of 3: Connect to Your Subsidiary Company DynaMod Server Socket"
        '
        'gcStockInformation
        '
        Me.gcStockInformation.Controls.Add(Me.chkCopyIfChangeStockPrice5)
        Me.gcStockInformation.Controls.Add(Me.chkCopyIfChangeStockPrice4)
        Me.gcStockInformation.Controls.Add(Me.chkCopyIfChangeStockPrice3)
        Me.gcStockInformation.Controls.Add(Me.chkCopyIfChangeStockPrice2)
        Me.gcStockInformation.Controls.Add(Me.chkCopyIfChangeStockPrice1)
        Me.gcStockInformation.Controls.Add(Me.chkCopyIfChangeStockCost)
        Me.gcStockInformation.Controls.Add(Me.LabelControl12)
        Me.gcStockInformation.Controls.Add(Me.LabelControl8)
        Me.gcStockInformation.Controls.Add(Me.chkCopyIfNewStockPrice5)
        Me.gcStockInformation.Controls.Add(Me.chkCopyIfNewStockPrice4)
        Me.gcStockInformation.Controls.Add(Me.chkCopyIfNewStockPrice3)
        Me.gcStockInformation.Controls.Add(Me.chkCopyIfNewStockPrice2)
        Me.gcStockInformation.Controls.Add(Me.chkCopyIfNewStockPrice1)
        Me.gcStockInformation.Controls.Add(Me.chkCopyIfNewStockCost)
        Me.gcStockInformation.Location = New System.Drawing.Point(470, 100)
        Me.gcStockInformation.Name = "gcStockInformation"
        Me.gcStockInformation.Size = New System.Drawing.Size(262, 255)
        Me.gcStockInformation.TabIndex = 127
        Me.gcStockInformation.Text = "Stock Information"
        '
        'chkCopyIfChangeStockPrice5
        '
        Me.chkCopyIfChangeStockPrice5.Location = New System.Drawing.Point(123, 198)
        Me.chkCopyIfChangeStockPrice5.Name = "chkCopyIfChangeStockPrice5"
        Me.chkCopyIfChangeStockPrice5.Properties.Caption = "Price 5"
        Me.chkCopyIfChangeStockPrice5.Properties.ValueChecked = "Y"
        Me.chkCopyIfChangeStockPrice5.Properties.ValueUnchecked = "N"
        Me.chkCopyIfChangeStockPrice5.Size = New System.Drawing.Size(75, 19)
        Me.chkCopyIfChangeStockPrice5.TabIndex = 13
        '
        'chkCopyIfChangeStockPrice4
        '
        Me.chkCopyIfChangeStockPrice4.Location = New System.Drawing.Point(123, 172)
        Me.chkCopyIfChangeStockPrice4.Name = "chkCopyIfChangeStockPrice4"
        Me.chkCopyIfChangeStockPrice4.Properties.Caption = "Price 4"
        Me.chkCopyIfChangeStockPrice4.Properties.ValueChecked = "Y"
        Me.chkCopyIfChangeStockPrice4.Properties.ValueUnchecked = "N"
        Me.chkCopyIfChangeStockPrice4.Size = New System.Drawing.Size(75, 19)
        Me.chkCopyIfChangeStockPrice4.TabIndex = 12
        '
        'chkCopyIfChangeStockPrice3
        '
        Me.chkCopyIfChangeStockPrice3.Location = New System.Drawing.Point(123, 146)
        Me.chkCopyIfChangeStockPrice3.Name = "chkCopyIfChangeStockPrice3"
        Me.chkCopyIfChangeStockPrice3.Properties.Caption = "Price 3"
        Me.chkCopyIfChangeStockPrice3.Properties.ValueChecked = "Y"
        Me.chkCopyIfChangeStockPrice3.Properties.ValueUnchecked = "N"
        Me.chkCopyIfChangeStockPrice3.Size = New System.Drawing.Size(75, 19)
        Me.chkCopyIfChangeStockPrice3.TabIndex = 11
        '
        'chkCopyIfChangeStockPrice2
        '
        Me.chkCopyIfChangeStockPrice2.Location = New System.Drawing.Point(123, 120)
        Me.chkCopyIfChangeStockPrice2.Name = "chkCopyIfChangeStockPrice2"
        Me.chkCopyIfChangeStockPrice2.Properties.Caption = "Price 2"
        Me.chkCopyIfChangeStockPrice2.Properties.ValueChecked = "Y"
        Me.chkCopyIfChangeStockPrice2.Properties.ValueUnchecked = "N"
        Me.chkCopyIfChangeStockPrice2.Size = New System.Drawing.Size(75, 19)
        Me.chkCopyIfChangeStockPrice2.TabIndex = 10
        '
        'chkCopyIfChangeStockPrice1
        '
        Me.chkCopyIfChangeStockPrice1.Location = New System.Drawing.Point(123, 94)
        Me.chkCopyIfChangeStockPrice1.Name = "chkCopyIfChangeStockPrice1"
        Me.chkCopyIfChangeStockPrice1.Properties.Caption = "Price 1"
        Me.chkCopyIfChangeStockPrice1.Properties.ValueChecked = "Y"
        Me.chkCopyIfChangeStockPrice1.Properties.ValueUnchecked = "N"
        Me.chkCopyIfChangeStockPrice1.Size = New System.Drawing.Size(75, 19)
        Me.chkCopyIfChangeStockPrice1.TabIndex = 9
        '
        'chkCopyIfChangeStockCost
        '
        Me.chkCopyIfChangeStockCost.Location = New System.Drawing.Point(123, 68)
        Me.chkCopyIfChangeStockCost.Name = "chkCopyIfChangeStockCost"
        Me.chkCopyIfChangeStockCost.Properties.Caption = "Cost"
        Me.chkCopyIfChangeStockCost.Properties.ValueChecked = "Y"
        Me.chkCopyIfChangeStockCost.Properties.ValueUnchecked = "N"
        Me.chkCopyIfChangeStockCost.Size = New System.Drawing.Size(75, 19)
        Me.chkCopyIfChangeStockCost.TabIndex = 8
        '
        'LabelControl12
        '
        Me.LabelControl12.Appearance.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.LabelControl12.Location = New System.Drawing.Point(125, 36)
        Me.LabelControl12.Name = "LabelControl12"
        Me.LabelControl12.Size = New System.Drawing.Size(121, 18)
        Me.LabelControl12.TabIndex = 7
        Me.LabelControl12.Text = "Copy If Changes"
        '
        'LabelControl8
        '
        Me.LabelControl8.Appearance.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.LabelControl8.Location = New System.Drawing.Point(8, 36)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(92, 18)
        Me.LabelControl8.TabIndex = 6
        Me.LabelControl8.Text = "Copy If New"
        '
        'chkCopyIfNewStockPrice5
        '
        Me.chkCopyIfNewStockPrice5.Location = New System.Drawing.Point(12, 198)
        Me.chkCopyIfNewStockPrice5.Name = "chkCopyIfNewStockPrice5"
        Me.chkCopyIfNewStockPrice5.Properties.Caption = "Price 5"
        Me.chkCopyIfNewStockPrice5.Properties.ValueChecked = "Y"
        Me.chkCopyIfNewStockPrice5.Properties.ValueUnchecked = "N"
        Me.chkCopyIfNewStockPrice5.Size = New System.Drawing.Size(75, 19)
        Me.chkCopyIfNewStockPrice5.TabIndex = 5
        '
        'chkCopyIfNewStockPrice4
        '
        Me.chkCopyIfNewStockPrice4.Location = New System.Drawing.Point(12, 172)
        Me.chkCopyIfNewStockPrice4.Name = "chkCopyIfNewStockPrice4"
        Me.chkCopyIfNewStockPrice4.Properties.Caption = "Price 4"
        Me.chkCopyIfNewStockPrice4.Properties.ValueChecked = "Y"
        Me.chkCopyIfNewStockPrice4.Properties.ValueUnchecked = "N"
        Me.chkCopyIfNewStockPrice4.Size = New System.Drawing.Size(75, 19)
        Me.chkCopyIfNewStockPrice4.TabIndex = 4
        '
        'chkCopyIfNewStockPrice3
        '
        Me.chkCopyIfNewStockPrice3.Location = New System.Drawing.Point(12, 146)
        Me.chkCopyIfNewStockPrice3.Name = "chkCopyIfNewStockPrice3"
        Me.chkCopyIfNewStockPrice3.Properties.Caption = "Price 3"
        Me.chkCopyIfNewStockPrice3.Properties.ValueChecked = "Y"
        Me.chkCopyIfNewStockPrice3.Properties.ValueUnchecked = "N"
        Me.chkCopyIfNewStockPrice3.Size = New System.Drawing.Size(75, 19)
        Me.chkCopyIfNewStockPrice3.TabIndex = 3
        '
        'chkCopyIfNewStockPrice2
        '
        Me.chkCopyIfNewStockPrice2.Location = New System.Drawing.Point(12, 120)
        Me.chkCopyIfNewStockPrice2.Name = "chkCopyIfNewStockPrice2"
        Me.chkCopyIfNewStockPrice2.Properties.Caption = "Price 2"
        Me.chkCopyIfNewStockPrice2.Properties.ValueChecked = "Y"
        Me.chkCopyIfNewStockPrice2.Properties.ValueUnchecked = "N"
        Me.chkCopyIfNewStockPrice2.Size = New System.Drawing.Size(75, 19)
        Me.chkCopyIfNewStockPrice2.TabIndex = 2
        '
        'chkCopyIfNewStockPrice1
        '
        Me.chkCopyIfNewStockPrice1.Location = New System.Drawing.Point(12, 94)
        Me.chkCopyIfNewStockPrice1.Name = "chkCopyIfNewStockPrice1"
        Me.chkCopyIfNewStockPrice1.Properties.Caption = "Price 1"
        Me.chkCopyIfNewStockPrice1.Properties.ValueChecked = "Y"
        Me.chkCopyIfNewStockPrice1.Properties.ValueUnchecked = "N"
        Me.chkCopyIfNewStockPrice1.Size = New System.Drawing.Size(75, 19)
        Me.chkCopyIfNewStockPrice1.TabIndex = 1
        '
        'chkCopyIfNewStockCost
        '
        Me.chkCopyIfNewStockCost.Location = New System.Drawing.Point(12, 68)
        Me.chkCopyIfNewStockCost.Name = "chkCopyIfNewStockCost"
        Me.chkCopyIfNewStockCost.Properties.Caption = "Cost"
        Me.chkCopyIfNewStockCost.Properties.ValueChecked = "Y"
        Me.chkCopyIfNewStockCost.Properties.ValueUnchecked = "N"
        Me.chkCopyIfNewStockCost.Size = New System.Drawing.Size(75, 19)
        Me.chkCopyIfNewStockCost.TabIndex = 0
        '
        'cbLocalDatabase
        '
        Me.cbLocalDatabase.Location = New System.Drawing.Point(264, 153)
        Me.cbLocalDatabase.Name = "cbLocalDatabase"
        Me.cbLocalDatabase.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbLocalDatabase.Properties.DropDownRows = 20
        Me.cbLocalDatabase.Properties.Sorted = True
        Me.cbLocalDatabase.Size = New System.Drawing.Size(183, 20)
        Me.cbLocalDatabase.TabIndex = 116
        Me.cbLocalDatabase.ToolTip = "Choose your desired database for data scynchronization with your Branch DynaMod"
        Me.cbLocalDatabase.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Hand
        Me.cbLocalDatabase.ToolTipTitle = "List of DynaMod Databases"
        '
        'btnLocalTestLogin
        '
        Me.btnLocalTestLogin.Image = My.Resources.Resources.data_connection_32
        Me.btnLocalTestLogin.Location = New System.Drawing.Point(264, 249)
        Me.btnLocalTestLogin.Name = "btnLocalTestLogin"
        Me.btnLocalTestLogin.Size = New System.Drawing.Size(183, 44)
        Me.btnLocalTestLogin.TabIndex = 119
        Me.btnLocalTestLogin.Text = "Test Login"
        Me.btnLocalTestLogin.ToolTip = "Press to test whether your input of User Name and Password are able to login to Dy" &
    "naMod"
        Me.btnLocalTestLogin.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Hand
        Me.btnLocalTestLogin.ToolTipTitle = "Test Login"
        '
        'btnLocalRetrieveDatabaseListing
        '
        Me.btnLocalRetrieveDatabaseListing.Image = My.Resources.Resources.data_find_32
        Me.btnLocalRetrieveDatabaseListing.Location = New System.Drawing.Point(264, 100)
        Me.btnLocalRetrieveDatabaseListing.Name = "btnLocalRetrieveDatabaseListing"
        Me.btnLocalRetrieveDatabaseListing.Size = New System.Drawing.Size(183, 41)
        Me.btnLocalRetrieveDatabaseListing.TabIndex = 115
        Me.btnLocalRetrieveDatabaseListing.Text = "Retrieve Database"
        Me.btnLocalRetrieveDatabaseListing.ToolTip = "Press to retrieve DynaMod database for synchronize with this Subsidiary Company."
        Me.btnLocalRetrieveDatabaseListing.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Hand
        Me.btnLocalRetrieveDatabaseListing.ToolTipTitle = "Retrieve Database"
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(122, 155)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(46, 13)
        Me.LabelControl1.TabIndex = 126
        Me.LabelControl1.Text = "Database"
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(123, 221)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(46, 13)
        Me.LabelControl2.TabIndex = 125
        Me.LabelControl2.Text = "Password"
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(122, 191)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(52, 13)
        Me.LabelControl3.TabIndex = 124
        Me.LabelControl3.Text = "User Name"
        '
        'tbLocalUserName
        '
        Me.tbLocalUserName.Location = New System.Drawing.Point(264, 188)
        Me.tbLocalUserName.Name = "tbLocalUserName"
        Me.tbLocalUserName.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tbLocalUserName.Size = New System.Drawing.Size(183, 20)
        Me.tbLocalUserName.TabIndex = 117
        Me.tbLocalUserName.ToolTip = "Enter user name to login to DynaMod"
        Me.tbLocalUserName.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Hand
        Me.tbLocalUserName.ToolTipTitle = "i-Center User Name"
        '
        'tbLocalPassword
        '
        Me.tbLocalPassword.Location = New System.Drawing.Point(264, 218)
        Me.tbLocalPassword.Name = "tbLocalPassword"
        Me.tbLocalPassword.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.tbLocalPassword.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.tbLocalPassword.Size = New System.Drawing.Size(183, 20)
        Me.tbLocalPassword.TabIndex = 118
        Me.tbLocalPassword.ToolTip = "Enter password to login to DynaMod"
        Me.tbLocalPassword.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Hand
        Me.tbLocalPassword.ToolTipTitle = "i-Center Password"
        '
        'btnSaveStep02
        '
        Me.btnSaveStep02.Image = CType(resources.GetObject("btnSaveStep02.Image"), System.Drawing.Image)
        Me.btnSaveStep02.Location = New System.Drawing.Point(264, 308)
        Me.btnSaveStep02.Name = "btnSaveStep02"
        Me.btnSaveStep02.Size = New System.Drawing.Size(183, 47)
        Me.btnSaveStep02.TabIndex = 120
        Me.btnSaveStep02.Text = "Save Setting"
        Me.btnSaveStep02.ToolTip = "Save your current page setting."
        Me.btnSaveStep02.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Hand
        Me.btnSaveStep02.ToolTipTitle = "Save Setting"
        '
        'LabelControl6
        '
        Me.LabelControl6.Location = New System.Drawing.Point(123, 73)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(60, 13)
        Me.LabelControl6.TabIndex = 123
        Me.LabelControl6.Text = "Port Number"
        '
        'LabelControl7
        '
        Me.LabelControl7.Location = New System.Drawing.Point(122, 40)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(114, 13)
        Me.LabelControl7.TabIndex = 122
        Me.LabelControl7.Text = "IP Address / Host Name"
        '
        'txtLocalAcServerPort
        '
        Me.txtLocalAcServerPort.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtLocalAcServerPort.Location = New System.Drawing.Point(264, 70)
        Me.txtLocalAcServerPort.Name = "txtLocalAcServerPort"
        Me.txtLocalAcServerPort.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.txtLocalAcServerPort.Size = New System.Drawing.Size(91, 20)
        Me.txtLocalAcServerPort.TabIndex = 114
        Me.txtLocalAcServerPort.ToolTip = "DynaMod Server Socket port number. Default is 8000."
        Me.txtLocalAcServerPort.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Hand
        Me.txtLocalAcServerPort.ToolTipTitle = "Port Number"
        '
        'txtLocalAcServerIPHost
        '
        Me.txtLocalAcServerIPHost.Location = New System.Drawing.Point(264, 37)
        Me.txtLocalAcServerIPHost.Name = "txtLocalAcServerIPHost"
        Me.txtLocalAcServerIPHost.Size = New System.Drawing.Size(183, 20)
        Me.txtLocalAcServerIPHost.TabIndex = 113
        Me.txtLocalAcServerIPHost.ToolTip = "Eg: 127.0.0.1/localhost/abc.dyndns.org etc"
        Me.txtLocalAcServerIPHost.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Hand
        Me.txtLocalAcServerIPHost.ToolTipTitle = "DynaMod Server Socket IP Adress/Host Name"
        '
        'txtLocalAcServerProtocol
        '
        Me.txtLocalAcServerProtocol.Location = New System.Drawing.Point(498, 34)
        Me.txtLocalAcServerProtocol.Name = "txtLocalAcServerProtocol"
        Me.txtLocalAcServerProtocol.Properties.Columns = 2
        Me.txtLocalAcServerProtocol.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem("http", "http"), New DevExpress.XtraEditors.Controls.RadioGroupItem("https", "https")})
        Me.txtLocalAcServerProtocol.Size = New System.Drawing.Size(119, 25)
        Me.txtLocalAcServerProtocol.TabIndex = 121
        Me.txtLocalAcServerProtocol.Visible = False
        '
        'lblConnectStatus2
        '
        Me.lblConnectStatus2.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblConnectStatus2.Appearance.ForeColor = System.Drawing.Color.Maroon
        Me.lblConnectStatus2.Location = New System.Drawing.Point(26, 400)
        Me.lblConnectStatus2.Name = "lblConnectStatus2"
        Me.lblConnectStatus2.Size = New System.Drawing.Size(53, 13)
        Me.lblConnectStatus2.TabIndex = 112
        Me.lblConnectStatus2.Text = "Message:"
        '
        'wzStep03
        '
        Me.wzStep03.Controls.Add(Me.btnRetrieveCompanyFromSubsidiaryCompanyServer)
        Me.wzStep03.Controls.Add(Me.LabelControl13)
        Me.wzStep03.Controls.Add(Me.cboAcCompanyIDSubsidiary)
        Me.wzStep03.Controls.Add(Me.lblConnectStatus3)
        Me.wzStep03.Controls.Add(Me.btnRetrieveCompanyFromHeadquarterServer)
        Me.wzStep03.Controls.Add(Me.btnSaveStep3Setting)
        Me.wzStep03.Controls.Add(Me.LabelControl22)
        Me.wzStep03.Controls.Add(Me.LabelControl19)
        Me.wzStep03.Controls.Add(Me.cboAcCompanyID)
        Me.wzStep03.Controls.Add(Me.txtAcClientSocketSubCompID)
        Me.wzStep03.DescriptionText = "You will need to complete Step 1 and 2 then only able to continue with this step."
        Me.wzStep03.Name = "wzStep03"
        Me.wzStep03.Size = New System.Drawing.Size(745, 430)
        Me.wzStep03.Text = "Step 3 of 3: Register Client Socket"
        '
        'btnRetrieveCompanyFromSubsidiaryCompanyServer
        '
        Me.btnRetrieveCompanyFromSubsidiaryCompanyServer.Image = My.Resources.Resources.data_find_32
        Me.btnRetrieveCompanyFromSubsidiaryCompanyServer.Location = New System.Drawing.Point(173, 172)
        Me.btnRetrieveCompanyFromSubsidiaryCompanyServer.Name = "btnRetrieveCompanyFromSubsidiaryCompanyServer"
        Me.btnRetrieveCompanyFromSubsidiaryCompanyServer.Size = New System.Drawing.Size(408, 46)
        Me.btnRetrieveCompanyFromSubsidiaryCompanyServer.TabIndex = 3
        Me.btnRetrieveCompanyFromSubsidiaryCompanyServer.Text = "Retrieve Company from Subsidiary Company DynaMod"
        Me.btnRetrieveCompanyFromSubsidiaryCompanyServer.ToolTip = "Press to retrieve the list of location from connected i-Center"
        Me.btnRetrieveCompanyFromSubsidiaryCompanyServer.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Hand
        Me.btnRetrieveCompanyFromSubsidiaryCompanyServer.ToolTipTitle = "Retrieve Location from i-Center"
        '
        'LabelControl13
        '
        Me.LabelControl13.Location = New System.Drawing.Point(40, 236)
        Me.LabelControl13.Name = "LabelControl13"
        Me.LabelControl13.Size = New System.Drawing.Size(111, 13)
        Me.LabelControl13.TabIndex = 115
        Me.LabelControl13.Text = "Subsidiary Company ID"
        '
        'cboAcCompanyIDSubsidiary
        '
        Me.cboAcCompanyIDSubsidiary.Location = New System.Drawing.Point(173, 233)
        Me.cboAcCompanyIDSubsidiary.Name = "cboAcCompanyIDSubsidiary"
        Me.cboAcCompanyIDSubsidiary.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboAcCompanyIDSubsidiary.Properties.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("AcCompanyID", "Company ID"), New DevExpress.XtraEditors.Controls.LookUpColumnInfo("AcCompanyName", "Company Name")})
        Me.cboAcCompanyIDSubsidiary.Properties.NullText = "[Please choose a Company ID]"
        Me.cboAcCompanyIDSubsidiary.Size = New System.Drawing.Size(408, 20)
        Me.cboAcCompanyIDSubsidiary.TabIndex = 4
        Me.cboAcCompanyIDSubsidiary.ToolTip = "Your data will syhcronize with the selected company."
        Me.cboAcCompanyIDSubsidiary.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Hand
        Me.cboAcCompanyIDSubsidiary.ToolTipTitle = "Company ID (In Headquarter DynaMod)"
        '
        'lblConnectStatus3
        '
        Me.lblConnectStatus3.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblConnectStatus3.Appearance.ForeColor = System.Drawing.Color.Maroon
        Me.lblConnectStatus3.Location = New System.Drawing.Point(26, 400)
        Me.lblConnectStatus3.Name = "lblConnectStatus3"
        Me.lblConnectStatus3.Size = New System.Drawing.Size(53, 13)
        Me.lblConnectStatus3.TabIndex = 112
        Me.lblConnectStatus3.Text = "Message:"
        '
        'btnRetrieveCompanyFromHeadquarterServer
        '
        Me.btnRetrieveCompanyFromHeadquarterServer.Image = My.Resources.Resources.data_find_32
        Me.btnRetrieveCompanyFromHeadquarterServer.Location = New System.Drawing.Point(173, 75)
        Me.btnRetrieveCompanyFromHeadquarterServer.Name = "btnRetrieveCompanyFromHeadquarterServer"
        Me.btnRetrieveCompanyFromHeadquarterServer.Size = New System.Drawing.Size(408, 46)
        Me.btnRetrieveCompanyFromHeadquarterServer.TabIndex = 1
        Me.btnRetrieveCompanyFromHeadquarterServer.Text = "Retrieve Company from Headquarter DynaMod"
        Me.btnRetrieveCompanyFromHeadquarterServer.ToolTip = "Press to retrieve the list of location from connected i-Center"
        Me.btnRetrieveCompanyFromHeadquarterServer.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Hand
        Me.btnRetrieveCompanyFromHeadquarterServer.ToolTipTitle = "Retrieve Location from i-Center"
        '
        'btnSaveStep3Setting
        '
        Me.btnSaveStep3Setting.Image = My.Resources.Resources.disk_blue_32
        Me.btnSaveStep3Setting.Location = New System.Drawing.Point(173, 269)
        Me.btnSaveStep3Setting.Name = "btnSaveStep3Setting"
        Me.btnSaveStep3Setting.Size = New System.Drawing.Size(408, 46)
        Me.btnSaveStep3Setting.TabIndex = 5
        Me.btnSaveStep3Setting.Text = "Register Client Socket to Headquarter DynaMod"
        Me.btnSaveStep3Setting.ToolTip = "Register client socket to Headquarter IMS to synchronize data between Local Branc" &
    "h and Headquarter DynaMod"
        Me.btnSaveStep3Setting.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Hand
        Me.btnSaveStep3Setting.ToolTipTitle = "Register Client Socket"
        '
        'LabelControl22
        '
        Me.LabelControl22.Location = New System.Drawing.Point(28, 139)
        Me.LabelControl22.Name = "LabelControl22"
        Me.LabelControl22.Size = New System.Drawing.Size(123, 13)
        Me.LabelControl22.TabIndex = 40
        Me.LabelControl22.Text = "Headquarter Company ID"
        '
        'LabelControl19
        '
        Me.LabelControl19.Location = New System.Drawing.Point(75, 46)
        Me.LabelControl19.Name = "LabelControl19"
        Me.LabelControl19.Size = New System.Drawing.Size(76, 13)
        Me.LabelControl19.TabIndex = 35
        Me.LabelControl19.Text = "Client Socket ID"
        '
        'cboAcCompanyID
        '
        Me.cboAcCompanyID.Location = New System.Drawing.Point(173, 136)
        Me.cboAcCompanyID.Name = "cboAcCompanyID"
        Me.cboAcCompanyID.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboAcCompanyID.Properties.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("AcCompanyID", "Company ID"), New DevExpress.XtraEditors.Controls.LookUpColumnInfo("AcCompanyName", "Company Name")})
        Me.cboAcCompanyID.Properties.NullText = "[Please choose a Company ID]"
        Me.cboAcCompanyID.Size = New System.Drawing.Size(408, 20)
        Me.cboAcCompanyID.TabIndex = 2
        Me.cboAcCompanyID.ToolTip = "Your data will syhcronize with the selected company."
        Me.cboAcCompanyID.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Hand
        Me.cboAcCompanyID.ToolTipTitle = "Company ID (In Headquarter DynaMod)"
        '
        'txtAcClientSocketSubCompID
        '
        Me.txtAcClientSocketSubCompID.Location = New System.Drawing.Point(173, 43)
        Me.txtAcClientSocketSubCompID.Name = "txtAcClientSocketSubCompID"
        Me.txtAcClientSocketSubCompID.Size = New System.Drawing.Size(408, 20)
        Me.txtAcClientSocketSubCompID.TabIndex = 0
        Me.txtAcClientSocketSubCompID.ToolTip = "Used to identify your POS connection in i-Center. Eg: Your outlet location name."
        Me.txtAcClientSocketSubCompID.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Hand
        Me.txtAcClientSocketSubCompID.ToolTipTitle = "Client Socket ID"
        '
        'ics20040SetupWizard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(777, 573)
        Me.Controls.Add(Me.wzMain)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "ics20040SetupWizard"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Setup Connection Wizard"
        CType(Me.wzMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.wzMain.ResumeLayout(False)
        Me.wpStep01.ResumeLayout(False)
        Me.wpStep01.PerformLayout()
        CType(Me.txtEnableLogActivity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbDatabase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbUserName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAcServerPort.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAcServerIPHost.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAcServerProtocol.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CompletionWizardPage1.ResumeLayout(False)
        Me.CompletionWizardPage1.PerformLayout()
        CType(Me.txtStep3Result.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStep2Result.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStep1Result.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.wzStep02.ResumeLayout(False)
        Me.wzStep02.PerformLayout()
        CType(Me.gcStockInformation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gcStockInformation.ResumeLayout(False)
        Me.gcStockInformation.PerformLayout()
        CType(Me.chkCopyIfChangeStockPrice5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCopyIfChangeStockPrice4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCopyIfChangeStockPrice3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCopyIfChangeStockPrice2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCopyIfChangeStockPrice1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCopyIfChangeStockCost.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCopyIfNewStockPrice5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCopyIfNewStockPrice4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCopyIfNewStockPrice3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCopyIfNewStockPrice2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCopyIfNewStockPrice1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCopyIfNewStockCost.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbLocalDatabase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbLocalUserName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbLocalPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLocalAcServerPort.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLocalAcServerIPHost.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLocalAcServerProtocol.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.wzStep03.ResumeLayout(False)
        Me.wzStep03.PerformLayout()
        CType(Me.cboAcCompanyIDSubsidiary.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAcCompanyID.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAcClientSocketSubCompID.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents wzMain As DevExpress.XtraWizard.WizardControl
    Friend WithEvents WelcomeWizardPage1 As DevExpress.XtraWizard.WelcomeWizardPage
    Friend WithEvents wpStep01 As DevExpress.XtraWizard.WizardPage
    Friend WithEvents CompletionWizardPage1 As DevExpress.XtraWizard.CompletionWizardPage
    Friend WithEvents btnTestLogin As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnRetrieveDatabaseListing As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl11 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents tbUserName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents tbPassword As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnSaveStep01 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtAcServerPort As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents txtAcServerIPHost As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtAcServerProtocol As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents cbDatabase As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents txtEnableLogActivity As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents wzStep02 As DevExpress.XtraWizard.WizardPage
    Friend WithEvents wzStep03 As DevExpress.XtraWizard.WizardPage
    Friend WithEvents btnRetrieveCompanyFromHeadquarterServer As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSaveStep3Setting As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl22 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl19 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cboAcCompanyID As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents txtAcClientSocketSubCompID As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnVerify As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtStep3Result As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents txtStep2Result As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents txtStep1Result As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents lblConnectStatus As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblConnectStatus4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblConnectStatus2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblConnectStatus3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl26 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl25 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl24 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cbLocalDatabase As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents btnLocalTestLogin As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnLocalRetrieveDatabaseListing As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents tbLocalUserName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents tbLocalPassword As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnSaveStep02 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtLocalAcServerPort As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents txtLocalAcServerIPHost As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtLocalAcServerProtocol As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents gcStockInformation As DevExpress.XtraEditors.GroupControl
    Friend WithEvents chkCopyIfChangeStockPrice5 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCopyIfChangeStockPrice4 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCopyIfChangeStockPrice3 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCopyIfChangeStockPrice2 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCopyIfChangeStockPrice1 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCopyIfChangeStockCost As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LabelControl12 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkCopyIfNewStockPrice5 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCopyIfNewStockPrice4 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCopyIfNewStockPrice3 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCopyIfNewStockPrice2 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCopyIfNewStockPrice1 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCopyIfNewStockCost As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnRetrieveCompanyFromSubsidiaryCompanyServer As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl13 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cboAcCompanyIDSubsidiary As DevExpress.XtraEditors.LookUpEdit
End Class
