' Stands in for the product's server socket (a RemObjects SDK / Data Abstract server over SQL Server):
' serves "SmartMultiDBLoginService" and "SmartIMSService" at http://127.0.0.1:<port>/bin/ in the
' RemObjects stand-in's wire format, each served name being a PostgreSQL database on this machine.
' Usage: ServerSocket <port> <database> [<database> ...]

Namespace ServerSocket

    Public Class Session
        Public Property Database As String
    End Class

    Public Module Program

        Private ReadOnly Databases As New List(Of String)
        Private ReadOnly DataSources As New Dictionary(Of String, NpgsqlDataSource)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly Sessions As New ConcurrentDictionary(Of Guid, Session)

        Public Function Main(aArgs As String()) As Integer
            If aArgs.Length < 2 Then
                Console.Error.WriteLine("Usage: ServerSocket <port> <database> [<database> ...]")
                Return 2
            End If
            For Each lName As String In aArgs.Skip(1)
                Databases.Add(lName)
                DataSources(lName) = NpgsqlDataSource.Create(New NpgsqlConnectionStringBuilder With {.Host = "/var/run/postgresql", .Username = "postgres", .Database = lName}.ConnectionString)
            Next
            Dim lListener As New HttpListener()
            lListener.Prefixes.Add("http://127.0.0.1:" & aArgs(0) & "/bin/")
            lListener.Start()
            Console.WriteLine("{0:s} listening on http://127.0.0.1:{1}/bin serving {2}", DateTime.Now, aArgs(0), String.Join(", ", Databases))
            Do
                Dim lContext As HttpListenerContext = lListener.GetContext()
                Threading.ThreadPool.QueueUserWorkItem(Sub(s) Handle(lContext))
            Loop
        End Function

        Private Sub Handle(aContext As HttpListenerContext)
            Dim lRequest As New BinMessage()
            Dim lReply As New BinMessage()
            Try
                Using lBody As New MemoryStream()
                    aContext.Request.InputStream.CopyTo(lBody)
                    lRequest.LoadFromBytes(lBody.ToArray())
                End Using
                lReply.ClientID = lRequest.ClientID
                lReply.InterfaceName = lRequest.InterfaceName
                lReply.MessageName = lRequest.MessageName & "Response"
                Select Case lRequest.InterfaceName
                    Case "SmartMultiDBLoginService" : LoginService(lRequest, lReply)
                    Case "SmartIMSService" : IMSService(lRequest, lReply)
                    Case Else : Throw New InvalidOperationException("Unknown service " & lRequest.InterfaceName)
                End Select
            Catch ex As Exception
                lReply.Clear()
                lReply.ErrorMessage = ex.Message
                Dim lPostgresError As PostgresException = TryCast(ex, PostgresException)
                If lPostgresError IsNot Nothing Then lReply.ErrorMessage = lPostgresError.SqlState & ": " & lPostgresError.MessageText & If(lPostgresError.Detail Is Nothing, "", " (" & lPostgresError.Detail & ")")
                Console.WriteLine("{0:s} {1}.{2} failed: {3}", DateTime.Now, lRequest.InterfaceName, lRequest.MessageName, ex.Message)
            End Try
            Try
                Dim lBytes As Byte() = lReply.SaveToBytes()
                aContext.Response.ContentType = "application/octet-stream"
                aContext.Response.ContentLength64 = lBytes.Length
                aContext.Response.OutputStream.Write(lBytes, 0, lBytes.Length)
                aContext.Response.Close()
            Catch ex As Exception
                Console.WriteLine("{0:s} reply not sent: {1}", DateTime.Now, ex.Message)
            End Try
        End Sub

        Private Sub LoginService(aRequest As BinMessage, aReply As BinMessage)
            Select Case aRequest.MessageName
                Case "GetConnectionNames"
                    aReply.Write("Result", Databases.ToArray(), GetType(String()), StreamingFormat.Default)
                Case "GetDefaultConnectionName"
                    aReply.WriteWideString("Result", Databases(0))
                Case "Logout"
                    Sessions.TryRemove(aRequest.ClientID, Nothing)
                Case "Login"
                    Dim lUser As String = aRequest.ReadWideString("aUserID")
                    Dim lDatabase As String = Databases.Find(Function(d) String.Equals(d, aRequest.ReadWideString("aConnectionName"), StringComparison.OrdinalIgnoreCase))
                    Dim lUserInfo As UserInfo = Nothing
                    If lDatabase IsNot Nothing Then
                        Using lCommand As NpgsqlCommand = DataSources(lDatabase).CreateCommand("SELECT acuserid FROM acuser WHERE lower(acuserid) = lower(@user) AND password = @password")
                            lCommand.Parameters.AddWithValue("user", If(lUser, String.Empty))
                            lCommand.Parameters.AddWithValue("password", If(aRequest.ReadWideString("aPassword"), String.Empty))
                            Dim lFound As Object = lCommand.ExecuteScalar()
                            If lFound IsNot Nothing Then lUserInfo = New UserInfo With {.UserID = lFound.ToString()}
                        End Using
                    End If
                    If lUserInfo IsNot Nothing Then Sessions(aRequest.ClientID) = New Session With {.Database = lDatabase}
                    Console.WriteLine("{0:s} login {1} on {2}: {3}", DateTime.Now, lUser, lDatabase, lUserInfo IsNot Nothing)
                    aReply.WriteBoolean("Result", lUserInfo IsNot Nothing)
                    aReply.Write("aUserInfo", lUserInfo, GetType(UserInfo), StreamingFormat.Default)
                Case Else
                    Throw New InvalidOperationException("SmartMultiDBLoginService." & aRequest.MessageName & " is not served by this server")
            End Select
        End Sub

        Private Sub IMSService(aRequest As BinMessage, aReply As BinMessage)
            Dim lSession As Session = Nothing
            If Not Sessions.TryGetValue(aRequest.ClientID, lSession) Then Throw New InvalidOperationException("Session could not be found")
            Select Case aRequest.MessageName
                Case "CustomSQLGetData"
                    Dim lTable As DataTable = RunBatch(lSession.Database, aRequest.ReadUtf8String("aSQLText"), aRequest.ReadInt32("aMaxRecords"), Nothing)
                    aReply.Write("Result", Bin2DataStreamer.WriteDataTable(lTable), GetType(Binary), StreamingFormat.Default)
                Case "CustomSQLExecuteCommand"
                    Dim lRowsAffected As Integer
                    RunBatch(lSession.Database, aRequest.ReadUtf8String("aSQLText"), -1, lRowsAffected)
                    aReply.WriteInt32("Result", lRowsAffected)
                Case Else
                    Throw New InvalidOperationException("SmartIMSService." & aRequest.MessageName & " is not served by this server")
            End Select
        End Sub

        ''' <summary>
        ''' Runs a translated batch in one transaction (rolled back on any error). Returns the first
        ''' result set (at most aMaxRecords rows when that is positive) and counts the rows affected.
        ''' </summary>
        Private Function RunBatch(aDatabase As String, aSQL As String, aMaxRecords As Integer, ByRef aRowsAffected As Integer) As DataTable
            Dim lTable As DataTable = Nothing
            aRowsAffected = 0
            Using lConnection As NpgsqlConnection = DataSources(aDatabase).OpenConnection()
                Using lTransaction As NpgsqlTransaction = lConnection.BeginTransaction()
                    For Each lStatement As BatchStatement In TSqlTranslator.Translate(aSQL)
                        Dim lSQL As String = lStatement.Sql
                        If lStatement.ProcName IsNot Nothing Then lSQL = ProcedureCall(lConnection, lStatement)
                        If lSQL Is Nothing Then Continue For
                        Using lCommand As New NpgsqlCommand(lSQL, lConnection, lTransaction)
                            Using lReader As NpgsqlDataReader = lCommand.ExecuteReader()
                                If lTable Is Nothing AndAlso lReader.FieldCount > 0 Then lTable = ReadTable(lReader, aMaxRecords)
                                Do While lReader.NextResult()
                                Loop
                                If lReader.RecordsAffected > 0 Then aRowsAffected += lReader.RecordsAffected
                            End Using
                        End Using
                    Next
                    lTransaction.Commit()
                End Using
            End Using
            Return If(lTable, New DataTable("SQLResult"))
        End Function

        ''' <summary>
        ''' The PostgreSQL text for a procedure call; a procedure the database lacks is only recorded
        ''' in procedurecalllog with its arguments (Nothing is returned then).
        ''' </summary>
        Private Function ProcedureCall(aConnection As NpgsqlConnection, aStatement As BatchStatement) As String
            Dim lKind As Object
            Using lCommand As New NpgsqlCommand("SELECT prokind::text FROM pg_proc WHERE proname = lower(@name) LIMIT 1", aConnection)
                lCommand.Parameters.AddWithValue("name", aStatement.ProcName)
                lKind = lCommand.ExecuteScalar()
            End Using
            ' A procedure the database lacks is only logged and its statement skipped, so the
            ' batch goes on, unlike SQL Server, which ends the call with an error for an unknown
            ' procedure name.
            If lKind Is Nothing Then
                Using lCommand As New NpgsqlCommand("INSERT INTO procedurecalllog (procname, args) VALUES (@name, @args)", aConnection)
                    lCommand.Parameters.AddWithValue("name", aStatement.ProcName)
                    lCommand.Parameters.AddWithValue("args", aStatement.ProcArgs)
                    lCommand.ExecuteNonQuery()
                End Using
                Return Nothing
            End If
            If lKind.ToString() = "p" Then Return "CALL " & aStatement.ProcName & "(" & aStatement.CallArgs & ")"
            Return "SELECT * FROM " & aStatement.ProcName & "(" & aStatement.CallArgs & ")"
        End Function

        Private Function ReadTable(aReader As NpgsqlDataReader, aMaxRecords As Integer) As DataTable
            Dim lTable As New DataTable("SQLResult")
            For i As Integer = 0 To aReader.FieldCount - 1
                Dim lName As String = aReader.GetName(i)
                Dim lSuffix As Integer = 0
                Do While lTable.Columns.Contains(If(lSuffix = 0, lName, lName & lSuffix))
                    lSuffix += 1
                Loop
                lTable.Columns.Add(If(lSuffix = 0, lName, lName & lSuffix), ClientType(aReader, i))
            Next
            Do While (aMaxRecords <= 0 OrElse lTable.Rows.Count < aMaxRecords) AndAlso aReader.Read()
                Dim lValues(aReader.FieldCount - 1) As Object
                For i As Integer = 0 To aReader.FieldCount - 1
                    If aReader.IsDBNull(i) Then
                        lValues(i) = DBNull.Value
                    ElseIf lTable.Columns(i).DataType Is GetType(DateTime) Then
                        lValues(i) = aReader.GetFieldValue(Of DateTime)(i)
                    ElseIf lTable.Columns(i).DataType Is GetType(String) Then
                        lValues(i) = Convert.ToString(aReader.GetValue(i), Globalization.CultureInfo.InvariantCulture)
                    Else
                        lValues(i) = aReader.GetValue(i)
                    End If
                Next
                lTable.Rows.Add(lValues)
            Loop
            Return lTable
        End Function

        ''' <summary>The .NET type a result column has for the client; anything unusual travels as text.</summary>
        Private Function ClientType(aReader As NpgsqlDataReader, aIndex As Integer) As Type
            Dim lType As Type
            Try
                lType = aReader.GetFieldType(aIndex)
            Catch
                Return GetType(String)
            End Try
            If {GetType(Short), GetType(Integer), GetType(Long), GetType(Decimal), GetType(Double), GetType(Single), GetType(Boolean),
                GetType(DateTime), GetType(Byte()), GetType(Guid), GetType(TimeSpan), GetType(Byte), GetType(String)}.Contains(lType) Then Return lType
            If lType Is GetType(DateOnly) Then Return GetType(DateTime)
            Return GetType(String)
        End Function

    End Module

End Namespace
