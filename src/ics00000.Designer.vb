Imports System.ComponentModel
Imports DevExpress.XtraBars.Ribbon.ViewInfo
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraWizard
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraEditors.ViewInfo
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ics00000
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    Protected Overrides Sub Dispose(ByVal isDisposing As Boolean)
        If isDisposing Then
            nfiMain.Dispose()
            If components IsNot Nothing Then components.Dispose()
        End If

        MyBase.Dispose(isDisposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Shadows Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim BinSerializer1 As RemObjects.SDK.BinSerializer = New RemObjects.SDK.BinSerializer()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ics00000))
        Me.RibbonControl = New DevExpress.XtraBars.Ribbon.RibbonControl()
        Me.biClose = New DevExpress.XtraBars.BarButtonItem()
        Me.biDownloadUpload = New DevExpress.XtraBars.BarButtonItem()
        Me.biSetupConnectivity = New DevExpress.XtraBars.BarButtonItem()
        Me.biCheckUpdates = New DevExpress.XtraBars.BarButtonItem()
        Me.chkMinimize = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.rpgFile = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.rpgPerforme = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPage2 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.rpgHelp = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.RepositoryItemCheckEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RibbonStatusBar = New DevExpress.XtraBars.Ribbon.RibbonStatusBar()
        Me.remoteDataAdapter = New RemObjects.DataAbstract.RemoteDataAdapter(Me.components)
        Me.binDataStreamer = New RemObjects.DataAbstract.Bin2DataStreamer(Me.components)
        Me.remoteService = New RemObjects.SDK.RemoteService(Me.components)
        Me.clientChannel = New RemObjects.SDK.IpHttpClientChannel()
        Me.message = New RemObjects.SDK.BinMessage()
        Me.gcConnectionDashBoard = New DevExpress.XtraEditors.GroupControl()
        Me.txtTest03ClientSocketRegistration = New DevExpress.XtraEditors.RadioGroup()
        Me.txtTest02BranchConnection = New DevExpress.XtraEditors.RadioGroup()
        Me.txtTest01HQConnection = New DevExpress.XtraEditors.RadioGroup()
        Me.LabelControl26 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl25 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl24 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.txtServerDatabase = New DevExpress.XtraEditors.TextEdit()
        Me.lblConnectDatabase = New DevExpress.XtraEditors.LabelControl()
        Me.txtBranchDatabase = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.txtAcClientSocketID = New DevExpress.XtraEditors.TextEdit()
        Me.pnlConnectionAction = New DevExpress.XtraEditors.PanelControl()
        Me.lblConnectStatus = New DevExpress.XtraEditors.LabelControl()
        Me.mdiManager = New DevExpress.XtraTabbedMdi.XtraTabbedMdiManager(Me.components)
        Me.mnuSystemTray = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MinimizeToTrayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.CloseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.nfiMain = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.StyleController1 = New DevExpress.XtraEditors.StyleController(Me.components)
        Me.DefaultBarAndDockingController1 = New DevExpress.XtraBars.DefaultBarAndDockingController(Me.components)
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.remoteDataAdapter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcConnectionDashBoard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gcConnectionDashBoard.SuspendLayout()
        CType(Me.txtTest03ClientSocketRegistration.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTest02BranchConnection.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTest01HQConnection.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtServerDatabase.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBranchDatabase.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAcClientSocketID.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlConnectionAction, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlConnectionAction.SuspendLayout()
        CType(Me.mdiManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuSystemTray.SuspendLayout()
        CType(Me.StyleController1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DefaultBarAndDockingController1.Controller, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ApplicationButtonText = Nothing
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.RibbonControl.ExpandCollapseItem, Me.biClose, Me.biDownloadUpload, Me.biSetupConnectivity, Me.biCheckUpdates, Me.chkMinimize})
        Me.RibbonControl.Location = New System.Drawing.Point(0, 0)
        Me.RibbonControl.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RibbonControl.MaxItemId = 23
        Me.RibbonControl.Name = "RibbonControl"
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1, Me.RibbonPage2})
        Me.RibbonControl.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemTextEdit1, Me.RepositoryItemCheckEdit1, Me.RepositoryItemCheckEdit2})
        Me.RibbonControl.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonControlStyle.Office2010
        Me.RibbonControl.Size = New System.Drawing.Size(1252, 179)
        Me.RibbonControl.StatusBar = Me.RibbonStatusBar
        '
        'biClose
        '
        Me.biClose.Caption = "Minimize"
        Me.biClose.Id = 1
        Me.biClose.LargeGlyph = My.Resources.Resources.Close
        Me.biClose.Name = "biClose"
        '
        'biDownloadUpload
        '
        Me.biDownloadUpload.Caption = "Download && Upload"
        Me.biDownloadUpload.Glyph = My.Resources.Resources.data_refresh
        Me.biDownloadUpload.Id = 5
        Me.biDownloadUpload.LargeGlyph = My.Resources.Resources.data_refresh
        Me.biDownloadUpload.Name = "biDownloadUpload"
        '
        'biSetupConnectivity
        '
        Me.biSetupConnectivity.Caption = "Setup Connection"
        Me.biSetupConnectivity.Id = 8
        Me.biSetupConnectivity.LargeGlyph = My.Resources.Resources.iCintegration_SQL_64
        Me.biSetupConnectivity.Name = "biSetupConnectivity"
        '
        'biCheckUpdates
        '
        Me.biCheckUpdates.Caption = "Check Updates"
        Me.biCheckUpdates.Id = 13
        Me.biCheckUpdates.LargeGlyph = My.Resources.Resources.server_to_client
        Me.biCheckUpdates.Name = "biCheckUpdates"
        '
        'chkMinimize
        '
        Me.chkMinimize.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.chkMinimize.Caption = "Auto Minimize to Tray"
        Me.chkMinimize.Edit = Me.RepositoryItemCheckEdit1
        Me.chkMinimize.EditValue = True
        Me.chkMinimize.Id = 19
        Me.chkMinimize.ItemAppearance.Disabled.BackColor = System.Drawing.Color.Transparent
        Me.chkMinimize.ItemAppearance.Disabled.Options.UseBackColor = True
        Me.chkMinimize.ItemAppearance.Normal.BackColor = System.Drawing.Color.Transparent
        Me.chkMinimize.ItemAppearance.Normal.Options.UseBackColor = True
        Me.chkMinimize.Name = "chkMinimize"
        '
        'RepositoryItemCheckEdit1
        '
        Me.RepositoryItemCheckEdit1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.RepositoryItemCheckEdit1.Appearance.Options.UseBackColor = True
        Me.RepositoryItemCheckEdit1.AutoHeight = False
        Me.RepositoryItemCheckEdit1.Caption = "Check"
        Me.RepositoryItemCheckEdit1.Name = "RepositoryItemCheckEdit1"
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.rpgFile, Me.RibbonPageGroup1, Me.rpgPerforme})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Main"
        '
        'rpgFile
        '
        Me.rpgFile.ItemLinks.Add(Me.biClose)
        Me.rpgFile.Name = "rpgFile"
        Me.rpgFile.Text = "File"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.biSetupConnectivity)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "Connectivity"
        '
        'rpgPerforme
        '
        Me.rpgPerforme.ItemLinks.Add(Me.biDownloadUpload)
        Me.rpgPerforme.Name = "rpgPerforme"
        Me.rpgPerforme.Text = "Perform"
        '
        'RibbonPage2
        '
        Me.RibbonPage2.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.rpgHelp})
        Me.RibbonPage2.Name = "RibbonPage2"
        Me.RibbonPage2.Text = "Help"
        '
        'rpgHelp
        '
        Me.rpgHelp.ItemLinks.Add(Me.biCheckUpdates)
        Me.rpgHelp.Name = "rpgHelp"
        Me.rpgHelp.Text = "Check Updates"
        '
        'RepositoryItemTextEdit1
        '
        Me.RepositoryItemTextEdit1.AutoHeight = False
        Me.RepositoryItemTextEdit1.Name = "RepositoryItemTextEdit1"
        '
        'RepositoryItemCheckEdit2
        '
        Me.RepositoryItemCheckEdit2.AutoHeight = False
        Me.RepositoryItemCheckEdit2.Caption = "Check"
        Me.RepositoryItemCheckEdit2.Name = "RepositoryItemCheckEdit2"
        '
        'RibbonStatusBar
        '
        Me.RibbonStatusBar.ItemLinks.Add(Me.chkMinimize)
        Me.RibbonStatusBar.Location = New System.Drawing.Point(0, 906)
        Me.RibbonStatusBar.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RibbonStatusBar.Name = "RibbonStatusBar"
        Me.RibbonStatusBar.Ribbon = Me.RibbonControl
        Me.RibbonStatusBar.Size = New System.Drawing.Size(1252, 33)
        '
        'remoteDataAdapter
        '
        Me.remoteDataAdapter.DataRequestCall.MethodName = "GetData"
        Me.remoteDataAdapter.DataRequestCall.Parameters.Clear()
        Me.remoteDataAdapter.DataRequestCall.Parameters.Add("aTableNameArray", "StringArray", RemObjects.SDK.ParameterDirection.In)
        Me.remoteDataAdapter.DataRequestCall.Parameters.Add("aTableRequestInfoArray", "TableRequestInfoArray", RemObjects.SDK.ParameterDirection.In)
        Me.remoteDataAdapter.DataRequestCall.Parameters.Add("Result", "Binary", RemObjects.SDK.ParameterDirection.ReturnValue)
        Me.remoteDataAdapter.DataRequestCall.OutgoingTableNamesParameter = "aTableNameArray"
        Me.remoteDataAdapter.DataRequestCall.IncomingDataParameter = "Result"
        Me.remoteDataAdapter.DataStreamer = Me.binDataStreamer
        Me.remoteDataAdapter.DataUpdateCall.MethodName = "UpdateData"
        Me.remoteDataAdapter.DataUpdateCall.Parameters.Clear()
        Me.remoteDataAdapter.DataUpdateCall.Parameters.Add("aDelta", "Binary", RemObjects.SDK.ParameterDirection.In)
        Me.remoteDataAdapter.DataUpdateCall.Parameters.Add("Result", "Binary", RemObjects.SDK.ParameterDirection.ReturnValue)
        Me.remoteDataAdapter.DataUpdateCall.OutgoingDeltaParameter = "aDelta"
        Me.remoteDataAdapter.DataUpdateCall.IncomingDeltaParameter = "Result"
        Me.remoteDataAdapter.DynamicSelect = True
        Me.remoteDataAdapter.RemoteService = Me.remoteService
        Me.remoteDataAdapter.SchemaCall.MethodName = "GetSchema"
        Me.remoteDataAdapter.SchemaCall.Parameters.Clear()
        Me.remoteDataAdapter.SchemaCall.Parameters.Add("aFilter", "String", RemObjects.SDK.ParameterDirection.In)
        Me.remoteDataAdapter.SchemaCall.Parameters.Add("Result", "String", RemObjects.SDK.ParameterDirection.ReturnValue)
        Me.remoteDataAdapter.SchemaCall.IncomingSchemaParameter = "Result"
        Me.remoteDataAdapter.ScriptProvider = Nothing
        '
        'binDataStreamer
        '
        Me.binDataStreamer.SendReducedDelta = False
        '
        'remoteService
        '
        Me.remoteService.Channel = Me.clientChannel
        Me.remoteService.Message = Me.message
        Me.remoteService.ServiceName = "SmartIMSService"
        '
        'clientChannel
        '
        Me.clientChannel.Password = ""
        Me.clientChannel.TargetUrl = "http://localhost:8010/bin"
        Me.clientChannel.UseConnectionPooling = True
        Me.clientChannel.UserName = ""
        '
        'message
        '
        Me.message.ContentType = "application/octet-stream"
        Me.message.InterfaceName = "DataAbstractService"
        Me.message.MaxDecompressedMessageSize = 524288000
        Me.message.MaxMessageSize = 524288000
        Me.message.MessageName = "GetSchemaResponse"
        BinSerializer1.TypeFactory = Nothing
        Me.message.SerializerInstance = BinSerializer1
        '
        'gcConnectionDashBoard
        '
        Me.gcConnectionDashBoard.Controls.Add(Me.txtTest03ClientSocketRegistration)
        Me.gcConnectionDashBoard.Controls.Add(Me.txtTest02BranchConnection)
        Me.gcConnectionDashBoard.Controls.Add(Me.txtTest01HQConnection)
        Me.gcConnectionDashBoard.Controls.Add(Me.LabelControl26)
        Me.gcConnectionDashBoard.Controls.Add(Me.LabelControl25)
        Me.gcConnectionDashBoard.Controls.Add(Me.LabelControl24)
        Me.gcConnectionDashBoard.Controls.Add(Me.LabelControl1)
        Me.gcConnectionDashBoard.Controls.Add(Me.txtServerDatabase)
        Me.gcConnectionDashBoard.Controls.Add(Me.lblConnectDatabase)
        Me.gcConnectionDashBoard.Controls.Add(Me.txtBranchDatabase)
        Me.gcConnectionDashBoard.Controls.Add(Me.LabelControl5)
        Me.gcConnectionDashBoard.Controls.Add(Me.LabelControl4)
        Me.gcConnectionDashBoard.Controls.Add(Me.txtAcClientSocketID)
        Me.gcConnectionDashBoard.Controls.Add(Me.pnlConnectionAction)
        Me.gcConnectionDashBoard.Dock = System.Windows.Forms.DockStyle.Left
        Me.gcConnectionDashBoard.Location = New System.Drawing.Point(0, 179)
        Me.gcConnectionDashBoard.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gcConnectionDashBoard.Name = "gcConnectionDashBoard"
        Me.gcConnectionDashBoard.Size = New System.Drawing.Size(348, 727)
        Me.gcConnectionDashBoard.TabIndex = 6
        Me.gcConnectionDashBoard.Text = "Connection Dash Board"
        '
        'txtTest03ClientSocketRegistration
        '
        Me.txtTest03ClientSocketRegistration.Location = New System.Drawing.Point(35, 574)
        Me.txtTest03ClientSocketRegistration.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtTest03ClientSocketRegistration.Name = "txtTest03ClientSocketRegistration"
        Me.txtTest03ClientSocketRegistration.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.txtTest03ClientSocketRegistration.Properties.Appearance.Options.UseBackColor = True
        Me.txtTest03ClientSocketRegistration.Properties.Columns = 2
        Me.txtTest03ClientSocketRegistration.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem("Y", "Passed"), New DevExpress.XtraEditors.Controls.RadioGroupItem("N", "Failed")})
        Me.txtTest03ClientSocketRegistration.Properties.ReadOnly = True
        Me.txtTest03ClientSocketRegistration.Size = New System.Drawing.Size(159, 38)
        Me.txtTest03ClientSocketRegistration.TabIndex = 64
        '
        'txtTest02BranchConnection
        '
        Me.txtTest02BranchConnection.Location = New System.Drawing.Point(35, 528)
        Me.txtTest02BranchConnection.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtTest02BranchConnection.Name = "txtTest02BranchConnection"
        Me.txtTest02BranchConnection.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.txtTest02BranchConnection.Properties.Appearance.Options.UseBackColor = True
        Me.txtTest02BranchConnection.Properties.Columns = 2
        Me.txtTest02BranchConnection.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem("Y", "Passed"), New DevExpress.XtraEditors.Controls.RadioGroupItem("N", "Failed")})
        Me.txtTest02BranchConnection.Properties.ReadOnly = True
        Me.txtTest02BranchConnection.Size = New System.Drawing.Size(159, 38)
        Me.txtTest02BranchConnection.TabIndex = 63
        '
        'txtTest01HQConnection
        '
        Me.txtTest01HQConnection.Location = New System.Drawing.Point(35, 482)
        Me.txtTest01HQConnection.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtTest01HQConnection.Name = "txtTest01HQConnection"
        Me.txtTest01HQConnection.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.txtTest01HQConnection.Properties.Appearance.Options.UseBackColor = True
        Me.txtTest01HQConnection.Properties.Columns = 2
        Me.txtTest01HQConnection.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem("Y", "Passed"), New DevExpress.XtraEditors.Controls.RadioGroupItem("N", "Failed")})
        Me.txtTest01HQConnection.Properties.ReadOnly = True
        Me.txtTest01HQConnection.Size = New System.Drawing.Size(159, 38)
        Me.txtTest01HQConnection.TabIndex = 62
        '
        'LabelControl26
        '
        Me.LabelControl26.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl26.Location = New System.Drawing.Point(201, 574)
        Me.LabelControl26.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl26.Name = "LabelControl26"
        Me.LabelControl26.Size = New System.Drawing.Size(90, 34)
        Me.LabelControl26.TabIndex = 61
        Me.LabelControl26.Text = "Client Socket " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Registration"
        '
        'LabelControl25
        '
        Me.LabelControl25.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl25.Location = New System.Drawing.Point(201, 539)
        Me.LabelControl25.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl25.Name = "LabelControl25"
        Me.LabelControl25.Size = New System.Drawing.Size(132, 17)
        Me.LabelControl25.TabIndex = 60
        Me.LabelControl25.Text = "Branch Connection"
        '
        'LabelControl24
        '
        Me.LabelControl24.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl24.Location = New System.Drawing.Point(201, 494)
        Me.LabelControl24.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl24.Name = "LabelControl24"
        Me.LabelControl24.Size = New System.Drawing.Size(105, 17)
        Me.LabelControl24.TabIndex = 59
        Me.LabelControl24.Text = "HQ Connection"
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(29, 226)
        Me.LabelControl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(127, 16)
        Me.LabelControl1.TabIndex = 57
        Me.LabelControl1.Text = "Headquarter DynaMod"
        '
        'txtServerDatabase
        '
        Me.txtServerDatabase.Location = New System.Drawing.Point(29, 250)
        Me.txtServerDatabase.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtServerDatabase.MenuManager = Me.RibbonControl
        Me.txtServerDatabase.Name = "txtServerDatabase"
        Me.txtServerDatabase.Properties.ReadOnly = True
        Me.txtServerDatabase.Size = New System.Drawing.Size(292, 23)
        Me.txtServerDatabase.TabIndex = 56
        '
        'lblConnectDatabase
        '
        Me.lblConnectDatabase.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblConnectDatabase.Appearance.ForeColor = System.Drawing.Color.Maroon
        Me.lblConnectDatabase.Location = New System.Drawing.Point(35, 439)
        Me.lblConnectDatabase.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblConnectDatabase.Name = "lblConnectDatabase"
        Me.lblConnectDatabase.Size = New System.Drawing.Size(296, 17)
        Me.lblConnectDatabase.TabIndex = 47
        Me.lblConnectDatabase.Text = "Failed to connect to database. Please retry."
        Me.lblConnectDatabase.Visible = False
        '
        'txtBranchDatabase
        '
        Me.txtBranchDatabase.Location = New System.Drawing.Point(29, 329)
        Me.txtBranchDatabase.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtBranchDatabase.MenuManager = Me.RibbonControl
        Me.txtBranchDatabase.Name = "txtBranchDatabase"
        Me.txtBranchDatabase.Properties.ReadOnly = True
        Me.txtBranchDatabase.Size = New System.Drawing.Size(292, 23)
        Me.txtBranchDatabase.TabIndex = 52
        '
        'LabelControl5
        '
        Me.LabelControl5.Location = New System.Drawing.Point(29, 304)
        Me.LabelControl5.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(95, 16)
        Me.LabelControl5.TabIndex = 51
        Me.LabelControl5.Text = "Branch DynaMod"
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(29, 138)
        Me.LabelControl4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(90, 16)
        Me.LabelControl4.TabIndex = 50
        Me.LabelControl4.Text = "Client Socket ID"
        '
        'txtAcClientSocketID
        '
        Me.txtAcClientSocketID.Location = New System.Drawing.Point(29, 162)
        Me.txtAcClientSocketID.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtAcClientSocketID.MenuManager = Me.RibbonControl
        Me.txtAcClientSocketID.Name = "txtAcClientSocketID"
        Me.txtAcClientSocketID.Properties.ReadOnly = True
        Me.txtAcClientSocketID.Size = New System.Drawing.Size(292, 23)
        Me.txtAcClientSocketID.TabIndex = 49
        '
        'pnlConnectionAction
        '
        Me.pnlConnectionAction.Controls.Add(Me.lblConnectStatus)
        Me.pnlConnectionAction.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlConnectionAction.Location = New System.Drawing.Point(2, 27)
        Me.pnlConnectionAction.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlConnectionAction.Name = "pnlConnectionAction"
        Me.pnlConnectionAction.Size = New System.Drawing.Size(344, 81)
        Me.pnlConnectionAction.TabIndex = 48
        '
        'lblConnectStatus
        '
        Me.lblConnectStatus.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblConnectStatus.Appearance.ForeColor = System.Drawing.Color.Maroon
        Me.lblConnectStatus.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblConnectStatus.Location = New System.Drawing.Point(38, 12)
        Me.lblConnectStatus.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblConnectStatus.Name = "lblConnectStatus"
        Me.lblConnectStatus.Size = New System.Drawing.Size(267, 34)
        Me.lblConnectStatus.TabIndex = 47
        Me.lblConnectStatus.Text = "Failed to connect to server. Please retry."
        Me.lblConnectStatus.Visible = False
        '
        'mdiManager
        '
        Me.mdiManager.MdiParent = Me
        '
        'mnuSystemTray
        '
        Me.mnuSystemTray.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MinimizeToTrayToolStripMenuItem, Me.ShowToolStripMenuItem, Me.ToolStripSeparator1, Me.CloseToolStripMenuItem})
        Me.mnuSystemTray.Name = "mnuSystemTray"
        Me.mnuSystemTray.Size = New System.Drawing.Size(191, 82)
        '
        'MinimizeToTrayToolStripMenuItem
        '
        Me.MinimizeToTrayToolStripMenuItem.Name = "MinimizeToTrayToolStripMenuItem"
        Me.MinimizeToTrayToolStripMenuItem.Size = New System.Drawing.Size(190, 24)
        Me.MinimizeToTrayToolStripMenuItem.Text = "Minimize To Tray"
        '
        'ShowToolStripMenuItem
        '
        Me.ShowToolStripMenuItem.Name = "ShowToolStripMenuItem"
        Me.ShowToolStripMenuItem.Size = New System.Drawing.Size(190, 24)
        Me.ShowToolStripMenuItem.Text = "Show"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(187, 6)
        '
        'CloseToolStripMenuItem
        '
        Me.CloseToolStripMenuItem.Name = "CloseToolStripMenuItem"
        Me.CloseToolStripMenuItem.Size = New System.Drawing.Size(190, 24)
        Me.CloseToolStripMenuItem.Text = "Close"
        '
        'nfiMain
        '
        Me.nfiMain.ContextMenuStrip = Me.mnuSystemTray
        Me.nfiMain.Icon = CType(resources.GetObject("nfiMain.Icon"), System.Drawing.Icon)
        Me.nfiMain.Text = "DynaMod Subsidiary Company Client Socket 2015.1"
        '
        'StyleController1
        '
        Me.StyleController1.LookAndFeel.SkinName = "Office 2007 Black"
        '
        'DefaultBarAndDockingController1
        '
        Me.DefaultBarAndDockingController1.Controller.LookAndFeel.SkinName = "Office 2007 Black"
        Me.DefaultBarAndDockingController1.Controller.PropertiesBar.DefaultGlyphSize = New System.Drawing.Size(16, 16)
        Me.DefaultBarAndDockingController1.Controller.PropertiesBar.DefaultLargeGlyphSize = New System.Drawing.Size(32, 32)
        '
        'ics00000
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1252, 939)
        Me.ControlBox = False
        Me.Controls.Add(Me.gcConnectionDashBoard)
        Me.Controls.Add(Me.RibbonStatusBar)
        Me.Controls.Add(Me.RibbonControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "ics00000"
        Me.Ribbon = Me.RibbonControl
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.StatusBar = Me.RibbonStatusBar
        Me.Text = "DynaMod Subsidiary Company Client Socket"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.remoteDataAdapter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcConnectionDashBoard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gcConnectionDashBoard.ResumeLayout(False)
        Me.gcConnectionDashBoard.PerformLayout()
        CType(Me.txtTest03ClientSocketRegistration.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTest02BranchConnection.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTest01HQConnection.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtServerDatabase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBranchDatabase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAcClientSocketID.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlConnectionAction, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlConnectionAction.ResumeLayout(False)
        CType(Me.mdiManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuSystemTray.ResumeLayout(False)
        CType(Me.StyleController1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DefaultBarAndDockingController1.Controller, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RibbonControl As DevExpress.XtraBars.Ribbon.RibbonControl
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents rpgFile As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonStatusBar As DevExpress.XtraBars.Ribbon.RibbonStatusBar
    Friend WithEvents biClose As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPage2 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents biDownloadUpload As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents rpgPerforme As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents biSetupConnectivity As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents remoteDataAdapter As RemObjects.DataAbstract.RemoteDataAdapter
    Friend WithEvents remoteService As RemObjects.SDK.RemoteService
    Friend WithEvents clientChannel As RemObjects.SDK.IpHttpClientChannel
    Friend WithEvents message As RemObjects.SDK.BinMessage
    Friend WithEvents binDataStreamer As RemObjects.DataAbstract.Bin2DataStreamer
    Friend WithEvents RepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents gcConnectionDashBoard As DevExpress.XtraEditors.GroupControl
    Friend WithEvents pnlConnectionAction As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblConnectStatus As DevExpress.XtraEditors.LabelControl
    Friend WithEvents mdiManager As DevExpress.XtraTabbedMdi.XtraTabbedMdiManager
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtAcClientSocketID As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtBranchDatabase As DevExpress.XtraEditors.TextEdit
    Friend WithEvents mnuSystemTray As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MinimizeToTrayToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CloseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents nfiMain As System.Windows.Forms.NotifyIcon
    Friend WithEvents StyleController1 As DevExpress.XtraEditors.StyleController
    Friend WithEvents DefaultBarAndDockingController1 As DevExpress.XtraBars.DefaultBarAndDockingController
    Friend WithEvents biCheckUpdates As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents rpgHelp As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents chkMinimize As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RepositoryItemCheckEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents lblConnectDatabase As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtServerDatabase As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtTest03ClientSocketRegistration As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents txtTest02BranchConnection As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents txtTest01HQConnection As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents LabelControl26 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl25 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl24 As DevExpress.XtraEditors.LabelControl

End Class
