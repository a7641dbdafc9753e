''' <summary>
''' Shows the log of a sync panel's last run, as SmartSyncControlBase fills it.
''' </summary>
Public Class ics20020ProcessLog
    Inherits smartScreenBase

    Friend WithEvents mmLog As DevExpress.XtraEditors.MemoEdit

    Public Sub New()
        mmLog = New DevExpress.XtraEditors.MemoEdit()
        mmLog.Dock = DockStyle.Fill
        mmLog.Properties.ReadOnly = True
        Me.Controls.Add(mmLog)
        Me.ClientSize = New Size(520, 360)
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Process Log"
    End Sub
End Class
