Imports System.Globalization
Imports RemObjects.SDK
Imports RemObjects.SDK.Types
Imports RemObjects.DataAbstract
Imports SmartIMSSubCompClientSocket.SmartIMSLibrary

Public Class SmartBranchCommand
    Public Property DtMaster As DataTable
        Get
            Return FDtMaster
        End Get
        Set(value As DataTable)
            FDtMaster = value
        End Set
    End Property
    ''' <summary>
    ''' Assigning the text discards every parsed row, including values already set, and reparses.
    ''' Any SetParameter calls must therefore come after the last assignment to SQL.
    ''' </summary>
    Public Property SQL As String
        Get
            Return FSQL
        End Get
        Set(sValue As String)
            FSQL = sValue
            ' Clearing first keeps rows from an earlier text from mixing with the new ones.
            DtParameter.Rows.Clear()
            ' Parsing uses the StartChar and EndChar current at this moment. Changing them later
            ' does not reparse the rows already stored.
            ParseParameters(SQL, StartChar, EndChar)
        End Set
    End Property
    ''' <summary>
    ''' Working copy that Replace edits, one placeholder per call. After GenerateScript it holds the
    ''' finished text.
    ''' </summary>
    Private Property GeneratedScript As String
        Get
            Return FGeneratedScript
        End Get
        Set(value As String)
            FGeneratedScript = value
        End Set
    End Property
    ''' <summary>
    ''' Holds one row per placeholder occurrence found in SQL, in text order. Value stays null until
    ''' SetParameter fills the first row with that name.
    ''' </summary>
    Public Property DtParameter As DataTable
        Get
            Return FDtParameter
        End Get
        Set(value As DataTable)
            FDtParameter = value
        End Set
    End Property
    Public Property StartChar As Char
        Get
            Return FStartChar
        End Get
        Set(value As Char)
            FStartChar = value
        End Set
    End Property
    ''' <summary>
    ''' Ends the name. Replace also reads this property, so it must match the char that was used
    ''' when SQL was parsed.
    ''' </summary>
    Public Property EndChar As Char
        Get
            Return FEndChar
        End Get
        Set(value As Char)
            FEndChar = value
        End Set
    End Property

    ''' <summary>
    ''' The marker chars and the parameter table must exist before SQL is assigned, because the SQL
    ''' setter clears DtParameter and parses with StartChar and EndChar.
    ''' </summary>
    Public Sub New(sSql As String)
        Me.StartChar = "@"c
        Me.EndChar = "#"c
        Me.DtParameter = New DataTable("sqlParameter")
        With DtParameter
            .Columns.Add("ParameterName", GetType(String))
            ' The type column is a Char, so only the one letter after EndChar is kept.
            ' SetParameter matches it by listing both upper and lower case.
            .Columns.Add("Type", GetType(Char))
            .Columns.Add("Value", GetType(String))
        End With
        Me.SQL = sSql
    End Sub

    Private Sub ParseParameters(SqlString As String, startChar As Char, endChar As Char)
        Dim index As Integer
        Dim paramNameStr As String = ""
        Dim paramType As Char
        Dim startIdx As Integer
        Dim secondStartIdx As Integer
        Dim endIdx As Integer
        Dim paramLength As Integer
        paramLength = SqlString.Length
        Try
            ''step 1 find the starting char :@
            For index = 0 To paramLength - 1 Step 1
                ' The outer loop keeps stepping one char at a time after a match. It cannot count
                ' a placeholder twice, because an accepted name never contains the start char.
                If SqlString.Substring(index, 1) = startChar Then
                    startIdx = index
                    ' -1 means no end char has been found yet for this start.
                    endIdx = -1

                    ''step 2 find the secondary starting char @, it means that we are not
                    ''handling parameter structure clause but simply a value clause
                    ''check if there is a second starting char before the first ending
                    ''char
                    For secondStartIdx = index + 1 To paramLength - 1 Step 1
                        If SqlString.Substring(secondStartIdx, 1) = startChar Then
                            ''exit without doing anything
                            Exit For
                        End If

                        ''check for ending char
                        If SqlString.Substring(secondStartIdx, 1) = endChar Then
                            ''we have a closing, save and exit
                            endIdx = secondStartIdx
                            ''get the type now
                            paramType = SqlString.Substring(secondStartIdx + 1, 1)
                            Exit For
                        End If
                    Next
                    ' Without an end char, the start char is treated as plain text and scanning
                    ' continues.
                    If endIdx <> -1 Then
                        ' The name is the text strictly between the markers. For "@ID#n" at
                        ' startIdx 0 and endIdx 3, this is Substring(1, 2) = "ID". "@#s" gives an
                        ' empty name.
                        paramNameStr = SqlString.Substring(startIdx + 1, endIdx - (startIdx + 1))
                        ''now add the type of the object
                        SetParameterName(paramNameStr, paramType)
                    End If
                End If
            Next
        Catch ex As Exception
            ' If the end char is the last character of the text, reading the type letter throws.
            ' The parse then stops here with a message box, keeping only the rows found so far.
            MessageBox.Show("Exception with message: " & ex.Message, "Command Error ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a row with only name and type. Value is left null, which Replace's "Value Is Not Null"
    ''' filter uses to ignore unset parameters.
    ''' </summary>
    Private Sub SetParameterName(parameterName As String, parameterType As Char)
        Try
            Dim dr As DataRow = DtParameter.NewRow
            dr("ParameterName") = parameterName
            dr("Type") = parameterType
            DtParameter.Rows.Add(dr)
        Catch ex As Exception
            MessageBox.Show("Exception with message: " & ex.Message, "Command Error ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Edits at most one placeholder in GeneratedScript per call: the first one named
    ''' ParameterName, if that name has a non-empty value. GenerateScript calls this once per row. A
    ''' name that appears twice therefore gets replaced twice, both times with the value stored in
    ''' its first row.
    ''' </summary>
    Private Sub Replace(ParameterName As String)
        Dim index As Integer
        Dim sqlString As String
        Dim sqlLength As Integer
        Dim paramNameStr As String = ""
        Dim paramType As Char
        Dim startIdx As Integer
        Dim secondStartIdx As Integer
        Dim endIdx As Integer

        Dim sqlFilter As String
        Dim drFilters() As DataRow

        ' Names containing a single quote are skipped, because the name is embedded inside a
        ' quoted DataTable filter expression below.
        If ParameterName.Contains("'") Then
            Exit Sub
        End If

        ' A local copy is scanned while GeneratedScript is edited. This stays consistent because
        ' the loop exits right after the single edit.
        sqlString = GeneratedScript
        paramNameStr = ""
        sqlLength = sqlString.Length
        Try
            ''step 1 find the starting char :@
            For index = 0 To sqlLength - 1 Step 1
                If sqlString.Substring(index, 1) = StartChar Then
                    startIdx = index
                    endIdx = -1

                    ''step 2 find the secondary starting char @, it means that we are not
                    ''handling parameter structure clause but simply a value clause
                    ''check if there is a second starting char before the first ending
                    ''char
                    For secondStartIdx = index + 1 To sqlLength - 1 Step 1
                        If sqlString.Substring(secondStartIdx, 1) = StartChar Then
                            ''exit without doing anything
                            Exit For
                        End If

                        ''check for ending char
                        If sqlString.Substring(secondStartIdx, 1) = EndChar Then
                            ''we have a closing, save and exit
                            endIdx = secondStartIdx
                            ''get the type now
                            paramType = sqlString.Substring(secondStartIdx + 1, 1)
                            Exit For
                        End If
                    Next

                    If endIdx <> -1 Then
                        paramNameStr = sqlString.Substring(startIdx + 1, endIdx - (startIdx + 1))
                        ' Only rows for this name that already hold a value are considered. If
                        ' none do, the Exit For below stops at the first complete placeholder and
                        ' nothing changes.
                        sqlFilter = String.Format("ParameterName='{0}' And Value Is Not Null", ParameterName)
                        drFilters = DtParameter.Select(sqlFilter)
                        ' A placeholder with a different name, or an empty value, sends the scan
                        ' on to the next start char.
                        If drFilters.Length > 0 Then
                            ''we have value with the parameter name
                            ''replace here

                            If drFilters(0)("Value").ToString <> "" And _
                               drFilters(0)("ParameterName").ToString = paramNameStr Then
                                ' Insert runs before Remove so startIdx and endIdx still point at
                                ' the placeholder. For "WHERE ID=@ID#n" with value "5": startIdx
                                ' is 9 and endIdx is 12. Inserting at 14 gives "WHERE ID=@ID#n5",
                                ' and Remove(9, 5) drops "@ID#n", leaving "WHERE ID=5".
                                GeneratedScript = GeneratedScript.Insert(endIdx + 2, drFilters(0)("Value"))
                                GeneratedScript = GeneratedScript.Remove(startIdx, endIdx - startIdx + 2)
                            Else
                                ' Resumes the outer scan, so a later placeholder with the wanted
                                ' name can still be found.
                                Continue For
                            End If
                        End If
                        ' Reached after a replacement, or when the name has no value. Either way
                        ' this call makes at most one edit.
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
            MessageBox.Show("Exception with message: " & ex.Message, "Command Error ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private FDtMaster As DataTable
    Private FDtParameter As DataTable
    Private FSQL As String
    Private FGeneratedScript As String
    Private FStartChar As Char
    Private FEndChar As Char
    ''' <summary>
    ''' Formats ParamValue as SQL text according to the placeholder's type letter, and stores it in
    ''' the first row with this name. Replace later pastes that text verbatim. An unknown name or a
    ''' conversion error is shown in a message box rather than thrown to the caller.
    ''' </summary>
    Public Sub SetParameter(ParamName As String, ParamValue As String, Optional ReplaceQuote As Boolean = True)
        Dim sqlFilter As String
        Dim drFilters() As DataRow
        Dim paramValueString As String
        Dim paramType As String
        Dim tempDate As DateTime
        Dim tempDateTime As DateTime
        Try
            ''search parameter
            sqlFilter = String.Format("ParameterName='{0}'", ParamName)
            ' A name containing a single quote makes this filter expression invalid; the resulting
            ' exception is caught below.
            drFilters = DtParameter.Select(sqlFilter)
            If drFilters.Length > 0 Then
                paramValueString = String.Empty
                ' With ReplaceQuote on, each single quote is doubled so the value stays inside one
                ' SQL string literal. For type s, it's becomes 'it''s'.
                If ReplaceQuote Then
                    paramValueString = ParamValue.Replace("'", "''")
                Else
                    paramValueString = ParamValue
                End If

                paramType = drFilters(0)("Type").ToString
                Select Case paramType
                    Case "s", "S"
                        If ReplaceQuote Then
                            ' The DataRow indexer falls back to a case-insensitive column match,
                            ' so "value" addresses the Value column.
                            drFilters(0)("value") = String.Format("'{0}'", paramValueString)
                        Else
                            ' With ReplaceQuote off, the text is stored unquoted and unescaped, so
                            ' the caller supplies any quoting.
                            drFilters(0)("value") = String.Format("{0}", paramValueString)
                        End If

                    Case "n", "N"
                        ' An empty string becomes the SQL keyword NULL here and in the date
                        ' branches. A string of only spaces is not treated as empty.
                        If paramValueString = String.Empty Then
                            drFilters(0)("value") = "NULL"
                        Else
                            If ReplaceQuote Then
                                Dim numericValue As Decimal
                                ' Validation uses the invariant culture without thousands
                                ' separators, so "1234.5" passes and "1234,5" is rejected. The
                                ' resulting exception is caught below and shown. With ReplaceQuote
                                ' off, the number is stored as given, unchecked and untrimmed.
                                If Not Decimal.TryParse(paramValueString, NumberStyles.Float, CultureInfo.InvariantCulture, numericValue) Then
                                    Throw New FormatException(String.Format("Value for parameter {0} is not a valid number", ParamName))
                                End If
                                paramValueString = paramValueString.Trim()
                            End If
                            drFilters(0)("value") = paramValueString
                        End If
                    Case "d", "D"
                        ''check for date
                        If paramValueString = String.Empty Then
                            drFilters(0)("value") = "NULL"
                        Else
                            ' DateTime.Parse reads the input with the current culture, while the
                            ' output is always the fixed form 'yyyy-MM-dd'.
                            tempDate = DateTime.Parse(paramValueString)
                            drFilters(0)("value") = String.Format("'{0}'", tempDate.ToString("yyyy-MM-dd"))
                        End If
                    Case "t", "T"
                        ''check for date time
                        If paramValueString = String.Empty Then
                            drFilters(0)("value") = "NULL"
                        Else
                            ' Keeps whole seconds only; the DateTime overload adds milliseconds.
                            tempDateTime = DateTime.Parse(paramValueString)
                            drFilters(0)("value") = String.Format("'{0}'", tempDateTime.ToString("yyyy-MM-dd HH:mm:ss"))
                        End If
                    Case Else
                        ' Any other type letter is treated like a quoted string, but the quotes
                        ' are added even when ReplaceQuote is off.
                        drFilters(0)("value") = String.Format("'{0}'", paramValueString)
                End Select
            Else
                ' For an unknown name nothing is stored, and GenerateScript leaves that
                ' placeholder as written.
                MessageBox.Show(String.Format("Parameter {0} is not exists in the command ", ParamName), "Command Error ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            MessageBox.Show("Exception with message: " & ex.Message, "Command Error ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Overload for DateTime values, where the type letter still picks the format. For s and
    ''' unknown letters, the value is quoted using its default current-culture date text.
    ''' </summary>
    Public Sub SetParameter(ParamName As String, ParamValue As DateTime)
        Dim sqlFilter As String
        Dim drFilters() As DataRow
        Dim paramType As String

        Try
            ''search parameter
            sqlFilter = String.Format("ParameterName='{0}'", ParamName)
            drFilters = DtParameter.Select(sqlFilter)
            If drFilters.Length > 0 Then
                paramType = drFilters(0)("Type").ToString
                Select Case paramType
                    Case "s", "S"
                        drFilters(0)("value") = String.Format("'{0}'", ParamValue)
                    Case "n", "N"
                        drFilters(0)("value") = ParamValue
                    Case "d", "D"
                        drFilters(0)("value") = String.Format("'{0}'", ParamValue.ToString("yyyy-MM-dd"))
                    Case "t", "T"
                        ' Milliseconds are kept here ("yyyy-MM-dd HH:mm:ss.fff"), unlike the
                        ' string overload's date-time branch.
                        drFilters(0)("value") = String.Format("'{0}'", ParamValue.ToString("yyyy-MM-dd HH:mm:ss.fff"))
                    Case Else
                        drFilters(0)("value") = String.Format("'{0}'", ParamValue)
                End Select
            Else
                MessageBox.Show(String.Format("Parameter {0} is not exists in the command ", ParamName), "Command Error ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            MessageBox.Show("Exception with message: " & ex.Message, "Command Error ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Integer overload: for type n the number is stored without quotes, and for s and unknown
    ''' letters it is wrapped in quotes.
    ''' </summary>
    Public Sub SetParameter(ParamName As String, ParamValue As Integer)
        Dim sqlFilter As String
        Dim drFilters() As DataRow
        Dim paramType As String

        Try
            ''search parameter
            sqlFilter = String.Format("ParameterName='{0}'", ParamName)
            drFilters = DtParameter.Select(sqlFilter)
            If drFilters.Length > 0 Then
                paramType = drFilters(0)("Type").ToString
                Select Case paramType
                    Case "s", "S"
                        drFilters(0)("value") = String.Format("'{0}'", ParamValue)
                    Case "n", "N"
                        drFilters(0)("value") = ParamValue
                    Case "d", "D"
                        drFilters(0)("value") = String.Format("'{0}'", ParamValue.ToString("yyyy-MM-dd"))
                    Case "t", "T"
                        drFilters(0)("value") = String.Format("'{0}'", ParamValue.ToString("yyyy-MM-dd HH:mm:ss"))
                    Case Else
                        drFilters(0)("value") = String.Format("'{0}'", ParamValue)
                End Select
            Else
                MessageBox.Show(String.Format("Parameter {0} is not exists in the command ", ParamName), "Command Error ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            MessageBox.Show("Exception with message: " & ex.Message, "Command Error ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' For type n the value is written with the invariant culture, so 1.5 becomes "1.5" even where
    ''' the local decimal separator is a comma. The s and fallback branches use the current culture.
    ''' </summary>
    Public Sub SetParameter(ParamName As String, ParamValue As Double)
        Dim sqlFilter As String
        Dim drFilters() As DataRow
        Dim paramType As String

        Try
            ''search parameter
            sqlFilter = String.Format("ParameterName='{0}'", ParamName)
            drFilters = DtParameter.Select(sqlFilter)
            If drFilters.Length > 0 Then
                paramType = drFilters(0)("Type").ToString
                Select Case paramType
                    Case "s", "S"
                        drFilters(0)("value") = String.Format("'{0}'", ParamValue)
                    Case "n", "N"
                        drFilters(0)("value") = ParamValue.ToString(CultureInfo.InvariantCulture)
                    Case "d", "D"
                        drFilters(0)("value") = String.Format("'{0}'", ParamValue.ToString("yyyy-MM-dd"))
                    Case "t", "T"
                        drFilters(0)("value") = String.Format("'{0}'", ParamValue.ToString("yyyy-MM-dd HH:mm:ss"))
                    Case Else
                        drFilters(0)("value") = String.Format("'{0}'", ParamValue)
                End Select
            Else
                MessageBox.Show(String.Format("Parameter {0} is not exists in the command ", ParamName), "Command Error ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            MessageBox.Show("Exception with message: " & ex.Message, "Command Error ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the script from sqlstr, not from SQL, but uses the rows parsed from SQL. Each row
    ''' triggers one Replace, in row order. Placeholders whose parameter has no value remain in the
    ''' output unchanged.
    ''' </summary>
    Public Function GenerateScript(sqlstr As String) As String
        ' Replace reads and edits this field, so it must be set before the loop.
        Me.GeneratedScript = sqlstr
        Dim dr As DataRow

        Try
            For Each dr In DtParameter.Rows
                Replace(dr("ParameterName"))
            Next
        Catch ex As Exception
            MessageBox.Show("Exception with message: " & ex.Message, "Command Error ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return GeneratedScript
    End Function


    ''' <summary>
    ''' Sends the generated script through the shared connection. Failures are appended to eRsc, and
    ''' the result is then 0, the default value of ires.
    ''' </summary>
    Public Function ExecuteNonQueryCommand(ByRef eRsc As SmartAccErrMsgList) As Integer
        Dim ires As Integer
        Try
            ires = SmartBranchConnectionLib.Instance.DBExecuteSQL(Me.GenerateScript(SQL), eRsc)
        Catch ex As Exception
            eRsc.Add("ExecuteNonQueryCommand Exception with message: " & ex.Message)
        End Try
        Return ires
    End Function

    ''' <summary>
    ''' Normally returns the table from DBGetTableFromSQL, which on a server error is an empty table
    ''' named "result" with the message in eRsc. Nothing is returned only when an exception reaches
    ''' this catch.
    ''' </summary>
    Public Function ExecuteDataTable(ByRef eRsc As SmartAccErrMsgList) As DataTable
        Dim dt As DataTable = Nothing
        Try
            dt = SmartBranchConnectionLib.Instance.DBGetTableFromSQL("result", Me.GenerateScript(SQL), eRsc)
        Catch ex As Exception
            eRsc.Add("ExecuteDataTable Exception with message: " & ex.Message)
        End Try
        Return dt
    End Function

End Class

''' <summary>
''' Process-wide connection reached through Instance or ResetInstance. It wires one HTTP client
''' channel and one binary message into a remote service, a data adapter and two service proxies.
''' SmartBranchCommand sends its SQL through DBExecuteSQL and DBGetTableFromSQL.
''' </summary>
Public Class SmartBranchConnectionLib

    ''' <summary>
    ''' The one shared instance: created lazily by Instance, and replaced or retargeted by
    ''' ResetInstance.
    ''' </summary>
    Private Shared FInstance As SmartBranchConnectionLib
    ''' <summary>
    ''' Only records the URL. Assigning it does not retarget the channel; the constructors and
    ''' ResetInstance set the channel's TargetUrl directly.
    ''' </summary>
    Public Property ServerURL As String
        Get
            Return FServerURL
        End Get
        Set(value As String)
            FServerURL = value
        End Set
    End Property
    ''' <summary>
    ''' Assigning this alone does not change the remote service's ServiceName; ResetInstance updates
    ''' both.
    ''' </summary>
    Public Property ServiceName As String
        Get
            Return FServiceName
        End Get
        Set(value As String)
            FServiceName = value
        End Set
    End Property
    Public Property SmartLoginService As SmartIMSSubCompClientSocket.SmartIMSLibrary.ISmartMultiDBLoginService
        Get
            Return FSmartLoginService
        End Get
        Set(value As SmartIMSSubCompClientSocket.SmartIMSLibrary.ISmartMultiDBLoginService)
            FSmartLoginService = value
        End Set
    End Property
    Public Property SmartUserInfo As RemObjects.DataAbstract.Server.UserInfo
        Get
            Return FSmartUserInfo
        End Get
        Set(value As RemObjects.DataAbstract.Server.UserInfo)
            FSmartUserInfo = value
        End Set
    End Property
    Public Property SmartRemoteService As RemObjects.SDK.RemoteService
        Get
            Return FSmartRemoteService
        End Get
        Set(value As RemObjects.SDK.RemoteService)
            FSmartRemoteService = value
        End Set
    End Property
    ''' <summary>
    ''' Shared, so each constructed instance overwrites this one channel. ResetInstance can also
    ''' reach it without going through the instance.
    ''' </summary>
    Public Shared Property SmartClientChannel As RemObjects.SDK.IpHttpClientChannel
        Get
            Return FSmartClientChannel
        End Get
        Set(value As RemObjects.SDK.IpHttpClientChannel)
            FSmartClientChannel = value
        End Set
    End Property
    Public Property SmartBinDataStreamer As RemObjects.DataAbstract.Bin2DataStreamer
        Get
            Return FSmartBinDataStreamer
        End Get
        Set(value As RemObjects.DataAbstract.Bin2DataStreamer)
            FSmartBinDataStreamer = value
        End Set
    End Property
    Public Property SmartMessage As RemObjects.SDK.BinMessage
        Get
            Return FSmartMessage
        End Get
        Set(value As RemObjects.SDK.BinMessage)
            FSmartMessage = value
        End Set
    End Property
    Public Property SmartRemoteDataAdapter As RemObjects.DataAbstract.RemoteDataAdapter
        Get
            Return FSmartRemoteAdapter
        End Get
        Set(value As RemObjects.DataAbstract.RemoteDataAdapter)
            FSmartRemoteAdapter = value
        End Set
    End Property
    Public Property SmartDynamicSQL As SmartIMSSubCompClientSocket.SmartIMSLibrary.ISmartIMSService
        Get
            Return FSmartDynamicSQL
        End Get
        Set(value As SmartIMSSubCompClientSocket.SmartIMSLibrary.ISmartIMSService)
            FSmartDynamicSQL = value
        End Set
    End Property

    Private FServerURL As String
    Private FServiceName As String
    Private FSmartRemoteService As RemObjects.SDK.RemoteService
    Private Shared FSmartClientChannel As RemObjects.SDK.IpHttpClientChannel
    Private FSmartMessage As RemObjects.SDK.BinMessage
    Private FSmartBinDataStreamer As RemObjects.DataAbstract.Bin2DataStreamer
    Private FSmartRemoteAdapter As RemObjects.DataAbstract.RemoteDataAdapter
    Private FSmartDynamicSQL As SmartIMSSubCompClientSocket.SmartIMSLibrary.ISmartIMSService
    Private FSmartLoginService As SmartIMSSubCompClientSocket.SmartIMSLibrary.ISmartMultiDBLoginService
    Private FSmartUserInfo As RemObjects.DataAbstract.Server.UserInfo

    ''' <summary>
    ''' In VB, an uninitialised String (Nothing) compares equal to String.Empty, so on a new object
    ''' both defaults are always applied. The channel, message and remote service are configured
    ''' before the proxies are created over the same message and channel.
    ''' </summary>
    Protected Sub New()
        If Me.ServerURL = String.Empty Then
            Me.ServerURL = "http://127.0.0.1:8000/bin"
        End If

        If Me.ServiceName = String.Empty Then
            Me.ServiceName = "SmartIMSService"
        End If

        FSmartRemoteService = New RemoteService
        ' Replaces the shared channel, so any earlier instance's channel is no longer the one this
        ' property returns.
        FSmartClientChannel = New IpHttpClientChannel
        FSmartMessage = New BinMessage
        FSmartBinDataStreamer = New Bin2DataStreamer
        FSmartRemoteAdapter = New RemoteDataAdapter

        With FSmartClientChannel
            .TargetUrl = Me.ServerURL
            .UseConnectionPooling = True
            .Timeout = 600
        End With

        With FSmartMessage
            .UseCompression = True
            .EnforceMaxMessageSize = False
            .MaxDecompressedMessageSize = 524288000
            .MaxMessageSize = 524288000

        End With

        ' The remote service and both proxies share this one message and channel, so compression
        ' and the target URL set here apply to all of them.
        With FSmartRemoteService
            .ServiceName = Me.ServiceName
            .Channel = FSmartClientChannel
            .Message = FSmartMessage
        End With

        With FSmartRemoteAdapter
            .RemoteService = FSmartRemoteService
            .DataStreamer = FSmartBinDataStreamer
            .DynamicSelect = True
        End With

        ' Create the service proxy 
        FSmartDynamicSQL = SmartIMSSubCompClientSocket.SmartIMSLibrary.CoSmartIMSService.Create(FSmartMessage, FSmartClientChannel)
        ' The properties used here return the same message and channel fields as the line above,
        ' so both proxies share them.
        FSmartLoginService = SmartIMSSubCompClientSocket.SmartIMSLibrary.CoSmartMultiDBLoginService.Create(SmartMessage, SmartClientChannel)

    End Sub

    ''' <summary>
    ''' Same wiring as the parameterless constructor, but the URL and service name are used exactly
    ''' as given, with no defaults for empty values.
    ''' </summary>
    Protected Sub New(sTargetURL As String, sServiceName As String)
        Me.ServerURL = sTargetURL
        Me.ServiceName = sServiceName
        FSmartRemoteService = New RemoteService
        FSmartClientChannel = New IpHttpClientChannel
        FSmartMessage = New BinMessage
        FSmartBinDataStreamer = New Bin2DataStreamer
        FSmartRemoteAdapter = New RemoteDataAdapter

        With FSmartClientChannel
            .TargetUrl = Me.ServerURL
            .UseConnectionPooling = True
            .Timeout = 600
        End With

        With FSmartMessage
            .UseCompression = True
            .EnforceMaxMessageSize = False
            .MaxDecompressedMessageSize = 524288000
            .MaxMessageSize = 524288000
        End With

        With FSmartRemoteService
            .ServiceName = Me.ServiceName
            .Channel = FSmartClientChannel
            .Message = FSmartMessage
        End With

        With FSmartRemoteAdapter
            .RemoteService = FSmartRemoteService
            .DataStreamer = FSmartBinDataStreamer
            .DynamicSelect = True
        End With

        ' Create the service proxy 
        FSmartDynamicSQL = SmartIMSSubCompClientSocket.SmartIMSLibrary.CoSmartIMSService.Create(FSmartMessage, FSmartClientChannel)
        FSmartLoginService = SmartIMSSubCompClientSocket.SmartIMSLibrary.CoSmartMultiDBLoginService.Create(SmartMessage, SmartClientChannel)
    End Sub

    ''' <summary>
    ''' The first call builds the instance with the default URL and service name. Later calls return
    ''' the stored instance, including one built by ResetInstance.
    ''' </summary>
    Public Shared Function Instance() As SmartBranchConnectionLib
        If FInstance Is Nothing Then
            FInstance = New SmartBranchConnectionLib()
        End If
        Return FInstance
    End Function

    ''' <summary>
    ''' With IsNew True, a fresh instance is built with a new channel, message and proxies.
    ''' Otherwise an existing instance keeps its objects, and only the shared channel's URL, the two
    ''' properties and the remote service's name are updated. If no instance exists, one is created
    ''' either way.
    ''' </summary>
    Public Shared Function ResetInstance(sTargetURL As String, sServiceName As String, Optional IsNew As Boolean = False) As SmartBranchConnectionLib
        If (IsNew = True) AndAlso (FInstance IsNot Nothing) Then
            FInstance = Nothing
        End If
        If FInstance Is Nothing Then
            FInstance = New SmartBranchConnectionLib(sTargetURL, sServiceName)
        Else
            ' The proxies were created over this same channel object, so changing its TargetUrl
            ' also changes where their calls go.
            With FSmartClientChannel
                .TargetUrl = sTargetURL
            End With
            FInstance.ServerURL = sTargetURL
            FInstance.ServiceName = sServiceName
            FInstance.SmartRemoteService.ServiceName = sServiceName
        End If

        Return FInstance
    End Function

    ''' <summary>
    ''' Asks the service proxy for the result of sSQL, then decodes the returned binary data into a
    ''' new table named sTableName through the Bin2DataStreamer. iMaxRecords is passed straight to
    ''' the server, so the default -1 is sent as is. On any exception the message is appended to
    ''' eRsc and the empty table is returned.
    ''' </summary>
    Public Function DBGetTableFromSQL(sTableName As String, sSQL As String, ByRef eRsc As SmartAccErrMsgList, Optional iMaxRecords As Integer = -1) As DataTable
        Dim dt As New DataTable(sTableName)
        Try
            FSmartBinDataStreamer.ReadDataTable(SmartDynamicSQL.CustomSQLGetData(sSQL, True, iMaxRecords), "SQLResult", dt, True, True)
        Catch ex As Exception
            eRsc.Add("DBGetTableFromSQL Exception with message: " & ex.Message)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Sends sSQL to the proxy's command call and returns its integer result. On an exception the
    ''' message goes to eRsc and 0 is returned.
    ''' </summary>
    Public Function DBExecuteSQL(sSQL As String, ByRef eRsc As SmartAccErrMsgList) As Integer
        Dim ires As Integer
        Try
            ires = SmartDynamicSQL.CustomSQLExecuteCommand(sSQL)
        Catch ex As Exception
            eRsc.Add("DBExecuteSQL Exception with message: " & ex.Message)
        End Try
        Return ires
    End Function

End Class
