<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ics40040DownloadUpload
    Inherits smartScreenBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.xtabMain = New DevExpress.XtraTab.XtraTabControl()
        Me.xtpSyncProcess = New DevExpress.XtraTab.XtraTabPage()
        Me.MyIcs80060SyncSubCompStockMatrix = New SmartIMSSubCompClientSocket.ics80060SyncSubCompStockMatrix()
        Me.MyIcs80050SyncSubCompStockBOM = New SmartIMSSubCompClientSocket.ics80050SyncSubCompStockBOM()
        Me.MyIcs80040SyncSubCompSupplier = New SmartIMSSubCompClientSocket.ics80040SyncSubCompSupplier()
        Me.MyIcs80030SyncSubCompStockImage = New SmartIMSSubCompClientSocket.ics80030SyncSubCompStockImage()
        Me.MyIcs80020SyncSubCompCustomer = New SmartIMSSubCompClientSocket.ics80020SyncSubCompCustomer()
        Me.MyIcs80010SyncSubCompStock = New SmartIMSSubCompClientSocket.ics80010SyncSubCompStock()
        Me.xtpCommandCenter = New DevExpress.XtraTab.XtraTabPage()
        Me.btnProcessAllUpdates = New DevExpress.XtraEditors.SimpleButton()
        Me.btnProcessAllUpload = New DevExpress.XtraEditors.SimpleButton()
        Me.MyIcs80070SyncSubCompPOSPurchaseHistorySource = New SmartIMSSubCompClientSocket.ics80070SyncSubCompPOSPurchaseHistorySource()
        CType(Me.xtabMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.xtabMain.SuspendLayout()
        Me.xtpSyncProcess.SuspendLayout()
        Me.xtpCommandCenter.SuspendLayout()
        Me.SuspendLayout()
        '
        'xtabMain
        '
        Me.xtabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.xtabMain.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Bottom
        Me.xtabMain.Location = New System.Drawing.Point(0, 0)
        Me.xtabMain.Name = "xtabMain"
        Me.xtabMain.SelectedTabPage = Me.xtpSyncProcess
        Me.xtabMain.Size = New System.Drawing.Size(1020, 548)
        Me.xtabMain.TabIndex = 0
        Me.xtabMain.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.xtpSyncProcess, Me.xtpCommandCenter})
        '
        'xtpSyncProcess
        '
        Me.xtpSyncProcess.AutoScroll = True
        Me.xtpSyncProcess.Controls.Add(Me.MyIcs80070SyncSubCompPOSPurchaseHistorySource)
        Me.xtpSyncProcess.Controls.Add(Me.MyIcs80060SyncSubCompStockMatrix)
        Me.xtpSyncProcess.Controls.Add(Me.MyIcs80050SyncSubCompStockBOM)
        Me.xtpSyncProcess.Controls.Add(Me.MyIcs80040SyncSubCompSupplier)
        Me.xtpSyncProcess.Controls.Add(Me.MyIcs80030SyncSubCompStockImage)
        Me.xtpSyncProcess.Controls.Add(Me.MyIcs80020SyncSubCompCustomer)
        Me.xtpSyncProcess.Controls.Add(Me.MyIcs80010SyncSubCompStock)
        Me.xtpSyncProcess.Name = "xtpSyncProcess"
        Me.xtpSyncProcess.Size = New System.Drawing.Size(1018, 523)
        Me.xtpSyncProcess.Text = "Synchronize Process"
        '
        'MyIcs80060SyncSubCompStockMatrix
        '
        Me.MyIcs80060SyncSubCompStockMatrix.AcClientSocketSyncID = "StockMatrix"
        Me.MyIcs80060SyncSubCompStockMatrix.Location = New System.Drawing.Point(15, 169)
        Me.MyIcs80060SyncSubCompStockMatrix.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MyIcs80060SyncSubCompStockMatrix.Name = "MyIcs80060SyncSubCompStockMatrix"
        Me.MyIcs80060SyncSubCompStockMatrix.ProcessAutoRunEnabled = False
        Me.MyIcs80060SyncSubCompStockMatrix.ProcessAutoRunInMinute = 60
        Me.MyIcs80060SyncSubCompStockMatrix.ProcessEndTime = New Date(CType(0, Long))
        Me.MyIcs80060SyncSubCompStockMatrix.ProcessIsDownloadAll = False
        Me.MyIcs80060SyncSubCompStockMatrix.ProcessLog = Nothing
        Me.MyIcs80060SyncSubCompStockMatrix.ProcessLogDetail = Nothing
        Me.MyIcs80060SyncSubCompStockMatrix.ProcessNextRunTime = New Date(2017, 9, 29, 16, 39, 42, 447)
        Me.MyIcs80060SyncSubCompStockMatrix.ProcessStartTime = New Date(CType(0, Long))
        Me.MyIcs80060SyncSubCompStockMatrix.ProcessStatus = SmartSyncControl.ProcessStatusEnum.Success
        Me.MyIcs80060SyncSubCompStockMatrix.ProcessTriggerMethod = SmartSyncControl.ProcessTriggerMethodEnum.Auto
        Me.MyIcs80060SyncSubCompStockMatrix.Size = New System.Drawing.Size(180, 150)
        Me.MyIcs80060SyncSubCompStockMatrix.TabIndex = 13
        '
        'MyIcs80050SyncSubCompStockBOM
        '
        Me.MyIcs80050SyncSubCompStockBOM.AcClientSocketSyncID = "StockBOM"
        Me.MyIcs80050SyncSubCompStockBOM.Location = New System.Drawing.Point(385, 11)
        Me.MyIcs80050SyncSubCompStockBOM.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MyIcs80050SyncSubCompStockBOM.Name = "MyIcs80050SyncSubCompStockBOM"
        Me.MyIcs80050SyncSubCompStockBOM.ProcessAutoRunEnabled = False
        Me.MyIcs80050SyncSubCompStockBOM.ProcessAutoRunInMinute = 60
        Me.MyIcs80050SyncSubCompStockBOM.ProcessEndTime = New Date(CType(0, Long))
        Me.MyIcs80050SyncSubCompStockBOM.ProcessIsDownloadAll = False
        Me.MyIcs80050SyncSubCompStockBOM.ProcessLog = Nothing
        Me.MyIcs80050SyncSubCompStockBOM.ProcessLogDetail = Nothing
        Me.MyIcs80050SyncSubCompStockBOM.ProcessNextRunTime = New Date(2017, 9, 29, 16, 39, 42, 470)
        Me.MyIcs80050SyncSubCompStockBOM.ProcessStartTime = New Date(CType(0, Long))
        Me.MyIcs80050SyncSubCompStockBOM.ProcessStatus = SmartSyncControl.ProcessStatusEnum.Success
        Me.MyIcs80050SyncSubCompStockBOM.ProcessTriggerMethod = SmartSyncControl.ProcessTriggerMethodEnum.Auto
        Me.MyIcs80050SyncSubCompStockBOM.Size = New System.Drawing.Size(180, 150)
        Me.MyIcs80050SyncSubCompStockBOM.TabIndex = 12
        '
        'MyIcs80040SyncSubCompSupplier
        '
        Me.MyIcs80040SyncSubCompSupplier.AcClientSocketSyncID = "Supplier"
        Me.MyIcs80040SyncSubCompSupplier.Location = New System.Drawing.Point(755, 11)
        Me.MyIcs80040SyncSubCompSupplier.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MyIcs80040SyncSubCompSupplier.Name = "MyIcs80040SyncSubCompSupplier"
        Me.MyIcs80040SyncSubCompSupplier.ProcessAutoRunEnabled = False
        Me.MyIcs80040SyncSubCompSupplier.ProcessAutoRunInMinute = 60
        Me.MyIcs80040SyncSubCompSupplier.ProcessEndTime = New Date(2011, 11, 2, 15, 23, 8, 698)
        Me.MyIcs80040SyncSubCompSupplier.ProcessIsDownloadAll = False
        Me.MyIcs80040SyncSubCompSupplier.ProcessLog = Nothing
        Me.MyIcs80040SyncSubCompSupplier.ProcessLogDetail = "Success. Time Elapsed : 0.0140 secs"
        Me.MyIcs80040SyncSubCompSupplier.ProcessNextRunTime = New Date(2017, 9, 29, 16, 39, 42, 491)
        Me.MyIcs80040SyncSubCompSupplier.ProcessStartTime = New Date(2011, 11, 2, 15, 23, 8, 684)
        Me.MyIcs80040SyncSubCompSupplier.ProcessStatus = SmartSyncControl.ProcessStatusEnum.Success
        Me.MyIcs80040SyncSubCompSupplier.ProcessTriggerMethod = SmartSyncControl.ProcessTriggerMethodEnum.Auto
        Me.MyIcs80040SyncSubCompSupplier.Size = New System.Drawing.Size(180, 150)
        Me.MyIcs80040SyncSubCompSupplier.TabIndex = 11
        '
        'MyIcs80030SyncSubCompStockImage
        '
        Me.MyIcs80030SyncSubCompStockImage.AcClientSocketSyncID = "StockImage"
        Me.MyIcs80030SyncSubCompStockImage.Location = New System.Drawing.Point(200, 11)
        Me.MyIcs80030SyncSubCompStockImage.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MyIcs80030SyncSubCompStockImage.Name = "MyIcs80030SyncSubCompStockImage"
        Me.MyIcs80030SyncSubCompStockImage.ProcessAutoRunEnabled = False
        Me.MyIcs80030SyncSubCompStockImage.ProcessAutoRunInMinute = 60
        Me.MyIcs80030SyncSubCompStockImage.ProcessEndTime = New Date(CType(0, Long))
        Me.MyIcs80030SyncSubCompStockImage.ProcessIsDownloadAll = False
        Me.MyIcs80030SyncSubCompStockImage.ProcessLog = Nothing
        Me.MyIcs80030SyncSubCompStockImage.ProcessLogDetail = Nothing
        Me.MyIcs80030SyncSubCompStockImage.ProcessNextRunTime = New Date(2017, 9, 29, 16, 39, 42, 503)
        Me.MyIcs80030SyncSubCompStockImage.ProcessStartTime = New Date(CType(0, Long))
        Me.MyIcs80030SyncSubCompStockImage.ProcessStatus = SmartSyncControl.ProcessStatusEnum.Success
        Me.MyIcs80030SyncSubCompStockImage.ProcessTriggerMethod = SmartSyncControl.ProcessTriggerMethodEnum.Auto
        Me.MyIcs80030SyncSubCompStockImage.Size = New System.Drawing.Size(180, 150)
        Me.MyIcs80030SyncSubCompStockImage.TabIndex = 10
        '
        'MyIcs80020SyncSubCompCustomer
        '
        Me.MyIcs80020SyncSubCompCustomer.AcClientSocketSyncID = "Customer"
        Me.MyIcs80020SyncSubCompCustomer.Location = New System.Drawing.Point(570, 11)
        Me.MyIcs80020SyncSubCompCustomer.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MyIcs80020SyncSubCompCustomer.Name = "MyIcs80020SyncSubCompCustomer"
        Me.MyIcs80020SyncSubCompCustomer.ProcessAutoRunEnabled = False
        Me.MyIcs80020SyncSubCompCustomer.ProcessAutoRunInMinute = 60
        Me.MyIcs80020SyncSubCompCustomer.ProcessEndTime = New Date(2011, 11, 2, 15, 23, 8, 698)
        Me.MyIcs80020SyncSubCompCustomer.ProcessIsDownloadAll = False
        Me.MyIcs80020SyncSubCompCustomer.ProcessLog = Nothing
        Me.MyIcs80020SyncSubCompCustomer.ProcessLogDetail = "Success. Time Elapsed : 0.0140 secs"
        Me.MyIcs80020SyncSubCompCustomer.ProcessNextRunTime = New Date(2017, 9, 29, 16, 39, 42, 525)
        Me.MyIcs80020SyncSubCompCustomer.ProcessStartTime = New Date(2011, 11, 2, 15, 23, 8, 684)
        Me.MyIcs80020SyncSubCompCustomer.ProcessStatus = SmartSyncControl.ProcessStatusEnum.Success
        Me.MyIcs80020SyncSubCompCustomer.ProcessTriggerMethod = SmartSyncControl.ProcessTriggerMethodEnum.Auto
        Me.MyIcs80020SyncSubCompCustomer.Size = New System.Drawing.Size(180, 150)
        Me.MyIcs80020SyncSubCompCustomer.TabIndex = 9
        '
        'MyIcs80010SyncSubCompStock
        '
        Me.MyIcs80010SyncSubCompStock.AcClientSocketSyncID = "StockCompany"
        Me.MyIcs80010SyncSubCompStock.Location = New System.Drawing.Point(15, 11)
        Me.MyIcs80010SyncSubCompStock.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MyIcs80010SyncSubCompStock.Name = "MyIcs80010SyncSubCompStock"
        Me.MyIcs80010SyncSubCompStock.ProcessAutoRunEnabled = False
        Me.MyIcs80010SyncSubCompStock.ProcessAutoRunInMinute = 60
        Me.MyIcs80010SyncSubCompStock.ProcessEndTime = New Date(2011, 11, 2, 15, 23, 8, 698)
        Me.MyIcs80010SyncSubCompStock.ProcessIsDownloadAll = False
        Me.MyIcs80010SyncSubCompStock.ProcessLog = Nothing
        Me.MyIcs80010SyncSubCompStock.ProcessLogDetail = "Success. Time Elapsed : 0.0140 secs"
        Me.MyIcs80010SyncSubCompStock.ProcessNextRunTime = New Date(2017, 9, 29, 16, 39, 42, 564)
        Me.MyIcs80010SyncSubCompStock.ProcessStartTime = New Date(2011, 11, 2, 15, 23, 8, 684)
        Me.MyIcs80010SyncSubCompStock.ProcessStatus = SmartSyncControl.ProcessStatusEnum.Success
        Me.MyIcs80010SyncSubCompStock.ProcessTriggerMethod = SmartSyncControl.ProcessTriggerMethodEnum.Auto
        Me.MyIcs80010SyncSubCompStock.Size = New System.Drawing.Size(180, 150)
        Me.MyIcs80010SyncSubCompStock.TabIndex = 8
        '
        'xtpCommandCenter
        '
        Me.xtpCommandCenter.Controls.Add(Me.btnProcessAllUpdates)
        Me.xtpCommandCenter.Controls.Add(Me.btnProcessAllUpload)
        Me.xtpCommandCenter.Name = "xtpCommandCenter"
        Me.xtpCommandCenter.PageVisible = False
        Me.xtpCommandCenter.Size = New System.Drawing.Size(1018, 523)
        Me.xtpCommandCenter.Text = "Command Center"
        '
        'btnProcessAllUpdates
        '
        Me.btnProcessAllUpdates.Appearance.Font = New System.Drawing.Font("Tahoma", 16.0!)
        Me.btnProcessAllUpdates.Appearance.Options.UseFont = True
        Me.btnProcessAllUpdates.Image = My.Resources.Resources.data_down
        Me.btnProcessAllUpdates.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnProcessAllUpdates.Location = New System.Drawing.Point(345, 37)
        Me.btnProcessAllUpdates.Name = "btnProcessAllUpdates"
        Me.btnProcessAllUpdates.Size = New System.Drawing.Size(272, 60)
        Me.btnProcessAllUpdates.TabIndex = 8
        Me.btnProcessAllUpdates.Text = "Process All Updates Now"
        '
        'btnProcessAllUpload
        '
        Me.btnProcessAllUpload.Appearance.Font = New System.Drawing.Font("Tahoma", 16.0!)
        Me.btnProcessAllUpload.Appearance.Options.UseFont = True
        Me.btnProcessAllUpload.Image = My.Resources.Resources.data_up
        Me.btnProcessAllUpload.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnProcessAllUpload.Location = New System.Drawing.Point(25, 37)
        Me.btnProcessAllUpload.Name = "btnProcessAllUpload"
        Me.btnProcessAllUpload.Size = New System.Drawing.Size(272, 60)
        Me.btnProcessAllUpload.TabIndex = 7
        Me.btnProcessAllUpload.Text = "Process All Uploads Now"
        '
        'MyIcs80070SyncSubCompPOSPurchaseHistorySource
        '
        Me.MyIcs80070SyncSubCompPOSPurchaseHistorySource.AcClientSocketSyncID = "POSPurHistorySource"
        Me.MyIcs80070SyncSubCompPOSPurchaseHistorySource.Location = New System.Drawing.Point(201, 169)
        Me.MyIcs80070SyncSubCompPOSPurchaseHistorySource.Name = "MyIcs80070SyncSubCompPOSPurchaseHistorySource"
        Me.MyIcs80070SyncSubCompPOSPurchaseHistorySource.ProcessAutoRunEnabled = False
        Me.MyIcs80070SyncSubCompPOSPurchaseHistorySource.ProcessAutoRunInMinute = 60
        Me.MyIcs80070SyncSubCompPOSPurchaseHistorySource.ProcessEndTime = New Date(2011, 11, 2, 15, 23, 8, 698)
        Me.MyIcs80070SyncSubCompPOSPurchaseHistorySource.ProcessIsDownloadAll = False
        Me.MyIcs80070SyncSubCompPOSPurchaseHistorySource.ProcessLog = Nothing
        Me.MyIcs80070SyncSubCompPOSPurchaseHistorySource.ProcessLogDetail = "Success. Time Elapsed : 0.0140 secs"
        Me.MyIcs80070SyncSubCompPOSPurchaseHistorySource.ProcessNextRunTime = New Date(2017, 9, 29, 16, 39, 42, 595)
        Me.MyIcs80070SyncSubCompPOSPurchaseHistorySource.ProcessStartTime = New Date(2011, 11, 2, 15, 23, 8, 684)
        Me.MyIcs80070SyncSubCompPOSPurchaseHistorySource.ProcessStatus = SmartSyncControl.ProcessStatusEnum.Success
        Me.MyIcs80070SyncSubCompPOSPurchaseHistorySource.ProcessTriggerMethod = SmartSyncControl.ProcessTriggerMethodEnum.Auto
        Me.MyIcs80070SyncSubCompPOSPurchaseHistorySource.Size = New System.Drawing.Size(180, 150)
        Me.MyIcs80070SyncSubCompPOSPurchaseHistorySource.TabIndex = 14
        '
        'ics40040DownloadUpload
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1020, 548)
        Me.Controls.Add(Me.xtabMain)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "ics40040DownloadUpload"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Download/Upload Process"
        CType(Me.xtabMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.xtabMain.ResumeLayout(False)
        Me.xtpSyncProcess.ResumeLayout(False)
        Me.xtpCommandCenter.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents xtabMain As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents xtpSyncProcess As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents xtpCommandCenter As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents btnProcessAllUpdates As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnProcessAllUpload As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents MyIcs80010SyncSubCompStock As SmartIMSSubCompClientSocket.ics80010SyncSubCompStock
    Friend WithEvents MyIcs80020SyncSubCompCustomer As SmartIMSSubCompClientSocket.ics80020SyncSubCompCustomer
    Friend WithEvents MyIcs80030SyncSubCompStockImage As SmartIMSSubCompClientSocket.ics80030SyncSubCompStockImage
    Friend WithEvents MyIcs80040SyncSubCompSupplier As SmartIMSSubCompClientSocket.ics80040SyncSubCompSupplier
    Friend WithEvents MyIcs80050SyncSubCompStockBOM As SmartIMSSubCompClientSocket.ics80050SyncSubCompStockBOM
    Friend WithEvents MyIcs80060SyncSubCompStockMatrix As SmartIMSSubCompClientSocket.ics80060SyncSubCompStockMatrix
    Friend WithEvents MyIcs80070SyncSubCompPOSPurchaseHistorySource As SmartIMSSubCompClientSocket.ics80070SyncSubCompPOSPurchaseHistorySource
End Class
