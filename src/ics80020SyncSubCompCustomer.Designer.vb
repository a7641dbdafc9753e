<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ics80020SyncSubCompCustomer
    Inherits SmartSyncControlBase

    'UserControl overrides dispose to clean up the component list.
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
        Me.btnDownloadAll = New DevExpress.XtraEditors.SimpleButton()
        Me.btnUpdate = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gcMain.SuspendLayout()
        CType(Me.txtSyncAutoRunInMinute.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbarMaster.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gcMain
        '
        Me.gcMain.CaptionImage = My.Resources.Resources.data_down
        Me.gcMain.Controls.Add(Me.btnUpdate)
        Me.gcMain.Controls.Add(Me.btnDownloadAll)
        Me.gcMain.Text = "Customer/Member"
        Me.gcMain.Controls.SetChildIndex(Me.btnProcessState, 0)
        Me.gcMain.Controls.SetChildIndex(Me.pbarMaster, 0)
        Me.gcMain.Controls.SetChildIndex(Me.lblNextProcessTime, 0)
        Me.gcMain.Controls.SetChildIndex(Me.txtSyncAutoRunInMinute, 0)
        Me.gcMain.Controls.SetChildIndex(Me.Label1, 0)
        Me.gcMain.Controls.SetChildIndex(Me.Label2, 0)
        Me.gcMain.Controls.SetChildIndex(Me.btnDownloadAll, 0)
        Me.gcMain.Controls.SetChildIndex(Me.btnUpdate, 0)
        '
        'lblNextProcessTime
        '
        Me.lblNextProcessTime.Size = New System.Drawing.Size(170, 13)
        Me.lblNextProcessTime.Text = "Next run: 15/07/2016 10:08:53 AM"
        '
        'txtSyncAutoRunInMinute
        '
        Me.txtSyncAutoRunInMinute.Properties.Mask.EditMask = "N00"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(123, 53)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(14, 53)
        '
        'btnDownloadAll
        '
        Me.btnDownloadAll.Location = New System.Drawing.Point(7, 75)
        Me.btnDownloadAll.Name = "btnDownloadAll"
        Me.btnDownloadAll.Size = New System.Drawing.Size(75, 36)
        Me.btnDownloadAll.TabIndex = 8
        Me.btnDownloadAll.Text = "Download All"
        '
        'btnUpdate
        '
        Me.btnUpdate.Location = New System.Drawing.Point(96, 75)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(75, 36)
        Me.btnUpdate.TabIndex = 9
        Me.btnUpdate.Text = "Update"
        '
        'ics80020SyncSubCompCustomer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Name = "ics80020SyncSubCompCustomer"
        Me.ProcessEndTime = New Date(2011, 11, 2, 15, 23, 8, 698)
        Me.ProcessLogDetail = "Success. Time Elapsed : 0.0140 secs"
        Me.ProcessNextRunTime = New Date(2016, 7, 15, 10, 8, 53, 373)
        Me.ProcessStartTime = New Date(2011, 11, 2, 15, 23, 8, 684)
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gcMain.ResumeLayout(False)
        Me.gcMain.PerformLayout()
        CType(Me.txtSyncAutoRunInMinute.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbarMaster.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnUpdate As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDownloadAll As DevExpress.XtraEditors.SimpleButton

End Class
