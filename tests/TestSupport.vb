''' <summary>
''' Shared set-up: a scratch copy of the shipped settings file, both connections pointed at the
''' server-socket stand-in (stubs/start-server.sh), SQL on either side, and unique test IDs.
''' </summary>
Friend Module TestSupport
    Public ReadOnly Port As String = If(Environment.GetEnvironmentVariable("SERVER_PORT"), "8099")
    Public ReadOnly Url As String = "http://127.0.0.1:" & Port & "/bin"
    Private ReadOnly ShippedSettings As String = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(SmartClientEmbeddedDB).Assembly.Location), "SmartIMSSubCompClientSocket.dat")

    Public Function NewID(ByVal sPrefix As String) As String
        Return sPrefix & Guid.NewGuid.ToString("N").Substring(0, 8).ToUpper
    End Function

    Public Sub UseFreshSettings()
        Dim sFile As String = IO.Path.GetTempFileName()
        IO.File.Copy(ShippedSettings, sFile, True)
        SmartClientEmbeddedDB.Instance.DatasetFile = sFile
        SmartClientEmbeddedDB.Instance.RefreshProperty()
    End Sub

    Public Function StandInConnection(ByVal sDatabase As String) As AcServerConnection
        Return New AcServerConnection With {.AcServerIPHost = "127.0.0.1", .AcServerPort = Port, .AcServerProtocol = "http",
                                            .AcServerDatabase = sDatabase, .AcServerUserName = "admin", .AcServerPassword = "admin"}
    End Function

    ''' <summary>
    ''' Settings for headquarters (smarthq) and branch (smartbranch) on the stand-in, optionally
    ''' with a registered client socket ID, and new connection instances built from them.
    ''' </summary>
    Public Sub UseStandIn(Optional ByVal sSocketID As String = "")
        UseFreshSettings()
        With SmartClientEmbeddedDB.Instance
            .WritePropertyServerConnection(StandInConnection("smarthq"))
            .WritePropertyBranchConnection(StandInConnection("smartbranch"))
            .WritePropertyAcApplicationWithSocketID(sSocketID)
            .WritePropertyBranchCompanyID("HQ")
            .RefreshProperty()
        End With
        SmartConnectionLib.ResetInstance(Url, "SmartIMSService", True)
        SmartBranchConnectionLib.ResetInstance(Url, "SmartIMSService", True)
    End Sub

    Public Sub LogInBoth()
        Dim security As New SmartAcc.Security.SmartAccSecurity(SmartAccSecureKey.SmartTripleDesKey, SmartAccSecureKey.SmartTripleDesIV)
        Assert.True(SmartConnectionLib.Instance.SmartLoginService.Login("admin", security.Encrypt("admin"), "smarthq", SmartConnectionLib.Instance.SmartUserInfo))
        Assert.True(SmartBranchConnectionLib.Instance.SmartLoginService.Login("admin", security.Encrypt("admin"), "smartbranch", SmartBranchConnectionLib.Instance.SmartUserInfo))
    End Sub

    ''' <summary>Registers a new client socket on headquarters the way the wizard does, logged in on both sides.</summary>
    Public Function UseRegisteredSocket() As String
        Dim sSocketID As String = NewID("T")
        UseStandIn(sSocketID)
        LogInBoth()
        HqExecute(String.Format("Insert Into AcClientSocketSubComp(AcClientSocketSubCompID, AcClientSocketSubCompDesc, AcCompanyID, CreateBy, CreateDate, EditBy, EditDate, Stamp) VALUES('{0}', '{0}', 'HQ', 'admin', GetDate(), 'admin', GetDate(), 0)", sSocketID))
        HqExecute(String.Format("Exec pfGenAcClientSocketSubCompSyncAs '{0}'", sSocketID))
        Return sSocketID
    End Function

    Public Function HqTable(ByVal sSql As String) As DataTable
        Dim errMsg As New SmartAccErrMsgList
        Dim dt As DataTable = New SmartCommand(sSql).ExecuteDataTable(errMsg)
        Assert.Equal("", errMsg.Text)
        Return dt
    End Function

    Public Function BranchTable(ByVal sSql As String) As DataTable
        Dim errMsg As New SmartAccErrMsgList
        Dim dt As DataTable = New SmartBranchCommand(sSql).ExecuteDataTable(errMsg)
        Assert.Equal("", errMsg.Text)
        Return dt
    End Function

    Public Sub HqExecute(ByVal sSql As String)
        Dim errMsg As New SmartAccErrMsgList
        Call New SmartCommand(sSql).ExecuteNonQueryCommand(errMsg)
        Assert.Equal("", errMsg.Text)
    End Sub

    ''' <summary>Raises a control's own event as a user's action would (a click, a key).</summary>
    Public Sub RaiseControlEvent(ByVal target As Control, ByVal sOnMethod As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(sOnMethod, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, {e})
    End Sub

    ''' <summary>Runs one of a form's private event handlers, e.g. a timer tick.</summary>
    Public Sub RaiseFormHandler(ByVal form As Form, ByVal sHandler As String, ByVal sender As Object)
        form.GetType.GetMethod(sHandler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form, {sender, EventArgs.Empty})
    End Sub

    Public Sub WaitFor(ByVal condition As Func(Of Boolean))
        Dim deadline As DateTime = Now.AddSeconds(30)
        Do Until condition() OrElse Now > deadline
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Assert.True(condition())
    End Sub
End Module

''' <summary>
''' Answers every message box shown while it lives, keeping each box's caption and text (read from
''' Mono's own message box form), and closes the process log dialog, keeping its text.
''' </summary>
Friend Class MessageBoxAnswerer
    Implements IDisposable

    Private WithEvents FTimer As New Timer With {.Interval = 50}
    Private ReadOnly FAnswer As DialogResult
    Private ReadOnly FAnswered As New HashSet(Of Form)
    Public ReadOnly Messages As New List(Of String)

    Public Sub New(ByVal answer As DialogResult)
        FAnswer = answer
        FTimer.Start()
    End Sub

    Private Sub FTimer_Tick(sender As Object, e As EventArgs) Handles FTimer.Tick
        For Each logDialog As ics20020ProcessLog In Application.OpenForms.OfType(Of ics20020ProcessLog).ToList()
            If FAnswered.Add(logDialog) Then
                Messages.Add(logDialog.Text & ": " & logDialog.mmLog.Text)
                logDialog.Close()
            End If
        Next
        For Each box As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType.Name = "MessageBoxForm").ToList()
            If FAnswered.Add(box) Then
                Messages.Add(box.Text & ": " & box.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box).ToString)
                box.DialogResult = FAnswer
            End If
        Next
    End Sub

    Public ReadOnly Property AllText As String
        Get
            Return String.Join(vbLf, Messages)
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        FTimer.Dispose()
    End Sub
End Class
