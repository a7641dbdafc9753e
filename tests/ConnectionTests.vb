''' <summary>
''' Both connection libraries as the program uses them, through the remoting stand-in to the
''' server-socket stand-in.
''' </summary>
Public Class ConnectionTests

    <Fact>
    Public Sub BothSidesLogInQueryAndExecute()
        UseStandIn()
        LogInBoth()
        Assert.Equal("ADMIN", SmartConnectionLib.Instance.SmartUserInfo.UserID.ToUpper)
        Assert.Equal("HQ", HqTable("Select AcCompanyID From AcCompany").Rows(0)("AcCompanyID"))
        Dim errMsg As New SmartAccErrMsgList
        Dim sArea As String = NewID("R")
        Assert.Equal(1, SmartBranchConnectionLib.Instance.DBExecuteSQL(String.Format("Insert Into AcArea (AcAreaID, AcAreaDesc) Values ('{0}', 'x')", sArea), errMsg))
        ' The row inserted through the branch library is found there but not through the HQ
        ' library, so the two libraries reach separate databases.
        Assert.Equal(sArea, BranchTable(String.Format("Select AcAreaID From AcArea Where AcAreaID = '{0}'", sArea)).Rows(0)(0))
        Assert.Equal(0, HqTable(String.Format("Select AcAreaID From AcArea Where AcAreaID = '{0}'", sArea)).Rows.Count)
    End Sub

    <Fact>
    Public Sub ServerErrorsLandInTheErrorList()
        UseStandIn()
        Dim errMsg As New SmartAccErrMsgList
        ' No login has happened yet, so the server has no session for this client, and its error
        ' text must reach the list.
        SmartConnectionLib.Instance.DBGetTableFromSQL("t", "Select 1", errMsg)
        Assert.Contains("Session could not be found", errMsg.Text)
        LogInBoth()
        errMsg = New SmartAccErrMsgList
        SmartBranchConnectionLib.Instance.DBExecuteSQL("Select NoSuchColumn From AcCompany", errMsg)
        Assert.StartsWith("DBExecuteSQL Exception with message: ", errMsg.Text)
        ' PostgreSQL folds the unquoted column name to lower case in its error, so the lower-case
        ' name is what gets checked.
        Assert.Contains("nosuchcolumn", errMsg.Text)
    End Sub
End Class
