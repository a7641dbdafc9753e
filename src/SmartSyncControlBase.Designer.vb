<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SmartSyncControlBase
    Inherits SmartSyncControl

    'Control overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Control Designer
    ' It can be modified using the Control Designer.  Do not modify it
    ' using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SmartSyncControlBase))
        Me.gcMain = New DevExpress.XtraEditors.GroupControl()
        Me.btnProcessState = New DevExpress.XtraEditors.SimpleButton()
        Me.imgListProcessState = New System.Windows.Forms.ImageList(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtSyncAutoRunInMinute = New DevExpress.XtraEditors.SpinEdit()
        Me.chkSyncAutoRunEnabled = New DevExpress.XtraEditors.CheckEdit()
        Me.lblNextProcessTime = New DevExpress.XtraEditors.LabelControl()
        Me.pbarMaster = New DevExpress.XtraEditors.ProgressBarControl()
        Me.tmrMain = New System.Windows.Forms.Timer(Me.components)
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gcMain.SuspendLayout()
        CType(Me.txtSyncAutoRunInMinute.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSyncAutoRunEnabled.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbarMaster.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gcMain
        '
        Me.gcMain.Controls.Add(Me.btnProcessState)
        Me.gcMain.Controls.Add(Me.Label2)
        Me.gcMain.Controls.Add(Me.Label1)
        Me.gcMain.Controls.Add(Me.txtSyncAutoRunInMinute)
        Me.gcMain.Controls.Add(Me.chkSyncAutoRunEnabled)
        Me.gcMain.Controls.Add(Me.lblNextProcessTime)
        Me.gcMain.Controls.Add(Me.pbarMaster)
        Me.gcMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcMain.Location = New System.Drawing.Point(0, 0)
        Me.gcMain.Name = "gcMain"
        Me.gcMain.Size = New System.Drawing.Size(180, 150)
        Me.gcMain.TabIndex = 1
        Me.gcMain.Text = "<Place your title here>"
        '
        'btnProcessState
        '
        Me.btnProcessState.ImageIndex = 2
        Me.btnProcessState.ImageList = Me.imgListProcessState
        Me.btnProcessState.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnProcessState.Location = New System.Drawing.Point(150, 25)
        Me.btnProcessState.Name = "btnProcessState"
        Me.btnProcessState.Size = New System.Drawing.Size(27, 23)
        Me.btnProcessState.TabIndex = 8
        Me.btnProcessState.ToolTipTitle = "Click to check process status"
        '
        'imgListProcessState
        '
        Me.imgListProcessState.ImageStream = CType(resources.GetObject("imgListProcessState.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgListProcessState.TransparentColor = System.Drawing.Color.Transparent
        Me.imgListProcessState.Images.SetKeyName(0, "pawn_glass_green.png")
        Me.imgListProcessState.Images.SetKeyName(1, "pawn_glass_red.png")
        Me.imgListProcessState.Images.SetKeyName(2, "stopwatch_run.png")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Every"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(123, 52)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Minutes"
        '
        'txtSyncAutoRunInMinute
        '
        Me.txtSyncAutoRunInMinute.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtSyncAutoRunInMinute.Location = New System.Drawing.Point(55, 49)
        Me.txtSyncAutoRunInMinute.Name = "txtSyncAutoRunInMinute"
        Me.txtSyncAutoRunInMinute.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.txtSyncAutoRunInMinute.Properties.IsFloatValue = False
        Me.txtSyncAutoRunInMinute.Properties.Mask.EditMask = "N00"
        Me.txtSyncAutoRunInMinute.Size = New System.Drawing.Size(62, 20)
        Me.txtSyncAutoRunInMinute.TabIndex = 5
        '
        'chkSyncAutoRunEnabled
        '
        Me.chkSyncAutoRunEnabled.Location = New System.Drawing.Point(5, 31)
        Me.chkSyncAutoRunEnabled.Name = "chkSyncAutoRunEnabled"
        Me.chkSyncAutoRunEnabled.Properties.Caption = "Auto run enabled"
        Me.chkSyncAutoRunEnabled.Properties.ValueChecked = "Y"
        Me.chkSyncAutoRunEnabled.Properties.ValueUnchecked = "N"
        Me.chkSyncAutoRunEnabled.Size = New System.Drawing.Size(150, 19)
        Me.chkSyncAutoRunEnabled.TabIndex = 4
        '
        'lblNextProcessTime
        '
        Me.lblNextProcessTime.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblNextProcessTime.Location = New System.Drawing.Point(2, 117)
        Me.lblNextProcessTime.Name = "lblNextProcessTime"
        Me.lblNextProcessTime.Size = New System.Drawing.Size(102, 13)
        Me.lblNextProcessTime.TabIndex = 3
        Me.lblNextProcessTime.Text = "<Next process time>"
        '
        'pbarMaster
        '
        Me.pbarMaster.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pbarMaster.Location = New System.Drawing.Point(2, 130)
        Me.pbarMaster.Name = "pbarMaster"
        Me.pbarMaster.Properties.ShowTitle = True
        Me.pbarMaster.Size = New System.Drawing.Size(176, 18)
        Me.pbarMaster.TabIndex = 1
        '
        'tmrMain
        '
        Me.tmrMain.Enabled = True
        Me.tmrMain.Interval = 1000
        '
        'SmartSyncControlBase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.gcMain)
        Me.Name = "SmartSyncControlBase"
        Me.ProcessAutoRunInMinute = 60
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gcMain.ResumeLayout(False)
        Me.gcMain.PerformLayout()
        CType(Me.txtSyncAutoRunInMinute.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSyncAutoRunEnabled.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbarMaster.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents gcMain As DevExpress.XtraEditors.GroupControl
    Public WithEvents tmrMain As System.Windows.Forms.Timer
    Public WithEvents lblNextProcessTime As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkSyncAutoRunEnabled As DevExpress.XtraEditors.CheckEdit
    Public WithEvents txtSyncAutoRunInMinute As DevExpress.XtraEditors.SpinEdit
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents imgListProcessState As System.Windows.Forms.ImageList
    Public WithEvents btnProcessState As DevExpress.XtraEditors.SimpleButton
    Public WithEvents pbarMaster As DevExpress.XtraEditors.ProgressBarControl

End Class
