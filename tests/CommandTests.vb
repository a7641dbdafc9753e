''' <summary>
''' The @Name#type markers of SmartBranchCommand, which SmartCommand shares: every query of every
''' job is built by them.
''' </summary>
Public Class CommandTests

    <Fact>
    Public Sub TextIsQuotedWithQuotesDoubled()
        Dim cmd As New SmartCommand("Select 1 From AcCompany Where AcCompanyID=@ID#s")
        cmd.SetParameter("ID", "O'Neil", True)
        ' The #s marker puts the value in single quotes and doubles any quote inside it, so O'Neil
        ' becomes 'O''Neil'.
        Assert.Equal("Select 1 From AcCompany Where AcCompanyID='O''Neil'", cmd.GenerateScript(cmd.SQL))
    End Sub

    <Fact>
    Public Sub NumbersAreCheckedAndEmptyIsNull()
        Dim cmd As New SmartBranchCommand("Exec p @A#n, @B#n, @C#n")
        cmd.SetParameter("A", " 12.50 ", True)
        cmd.SetParameter("B", "", True)
        Using boxes As New MessageBoxAnswerer(DialogResult.OK)
            ' A value that is not a number is refused with a message box, which the answerer
            ' closes with OK while collecting its text.
            cmd.SetParameter("C", "1; Drop Table AcUser", True)
            Assert.Contains("Value for parameter C is not a valid number", boxes.AllText)
        End Using
        ' A is trimmed and written bare, B becomes NULL because it was empty, and C keeps its
        ' marker because its value was refused.
        Assert.Equal("Exec p 12.50, NULL, @C#n", cmd.GenerateScript(cmd.SQL))
    End Sub

    <Fact>
    Public Sub DatesAndDateTimesTakeTheirFormats()
        Dim cmd As New SmartBranchCommand("Exec p @D#d, @T#t, @E#t")
        cmd.SetParameter("D", New DateTime(2024, 2, 3, 4, 5, 6))
        cmd.SetParameter("T", New DateTime(2024, 2, 3, 4, 5, 6, 789))
        cmd.SetParameter("E", "", True)
        ' #d keeps only the date, #t adds the time to the millisecond, and an empty value gives
        ' NULL.
        Assert.Equal("Exec p '2024-02-03', '2024-02-03 04:05:06.789', NULL", cmd.GenerateScript(cmd.SQL))
    End Sub

    <Fact>
    Public Sub NumbersTakeAPointWhateverTheCulture()
        Dim saved As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Try
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
            Dim cmd As New SmartBranchCommand("Exec p @R#n")
            cmd.SetParameter("R", 1.5)
            Assert.Equal("Exec p 1.5", cmd.GenerateScript(cmd.SQL))
        Finally
            ' The culture is restored in Finally so later tests on this thread don't run under
            ' de-DE, where 1.5 would print as 1,5.
            Threading.Thread.CurrentThread.CurrentCulture = saved
        End Try
    End Sub

    <Fact>
    Public Sub AParameterTheSqlLacksIsReported()
        Dim cmd As New SmartBranchCommand("Select @A#s")
        Using boxes As New MessageBoxAnswerer(DialogResult.OK)
            cmd.SetParameter("B", "x", True)
            Assert.Contains("Parameter B is not exists in the command", boxes.AllText)
        End Using
    End Sub
End Class
