''' <summary>
''' Runs a query typed by the user on headquarters and shows the rows it returns.
''' </summary>
Public Class ics50010DynamicQuery
    Inherits smartScreenBase

    Friend WithEvents mmSQL As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents btnExecute As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents gcResult As DevExpress.XtraGrid.GridControl

    Public Sub New()
        mmSQL = New DevExpress.XtraEditors.MemoEdit()
        btnExecute = New DevExpress.XtraEditors.SimpleButton()
        gcResult = New DevExpress.XtraGrid.GridControl()
        mmSQL.Dock = DockStyle.Top
        mmSQL.Height = 120
        btnExecute.Dock = DockStyle.Top
        btnExecute.Text = "Execute"
        gcResult.Dock = DockStyle.Fill
        Me.Controls.Add(gcResult)
        Me.Controls.Add(btnExecute)
        Me.Controls.Add(mmSQL)
        Me.ClientSize = New Size(640, 480)
        Me.Text = "Dynamic Query"
    End Sub

    Private Sub btnExecute_Click(sender As Object, e As EventArgs) Handles btnExecute.Click
        Dim errMsg As New SmartAccErrMsgList
        ' The typed text goes through SmartCommand, which runs GenerateScript on it and then sends
        ' it on the headquarters connection; errors and exceptions end up in errMsg instead of
        ' being thrown.
        Dim dtResult As DataTable = New SmartCommand(mmSQL.Text).ExecuteDataTable(errMsg)
        ' With any message at all, the grid keeps the rows of the previous query, because
        ' DataSource is set only on success.
        If errMsg.Count > 0 Then
            MessageBox.Show(errMsg.Text, "Dynamic Query", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            gcResult.DataSource = dtResult
        End If
    End Sub
End Class
