' Stands in for SQL Server's reading of the client's T-SQL batches: turns a batch into PostgreSQL
' statements and procedure calls, covering only what the program sends.

Namespace ServerSocket

    ''' <summary>One statement of a batch: plain SQL, or a call of a procedure with its argument text.</summary>
    Public Class BatchStatement
        Public Property Sql As String
        Public Property ProcName As String
        ''' <summary>The argument text as sent (binary literals rewritten), for the call log.</summary>
        Public Property ProcArgs As String
        ''' <summary>The arguments as PostgreSQL takes them: more than 100 go as one text array.</summary>
        Public Property CallArgs As String
    End Class

    Public Module TSqlTranslator

        Private ReadOnly StatementWords As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "SELECT", "INSERT", "UPDATE", "DELETE", "EXEC", "EXECUTE", "BEGIN", "COMMIT", "ROLLBACK", "TRUNCATE", "WITH", "CREATE", "DROP", "ALTER"}
        Private ReadOnly SetOption As New Regex("^\s*SET\s+\w+\s+(ON|OFF)\s*;?\s*$", RegexOptions.IgnoreCase)
        Private ReadOnly TransactionLine As New Regex("^\s*(BEGIN\s+TRAN(SACTION)?|COMMIT(\s+TRAN(SACTION)?)?)\b[^']*$", RegexOptions.IgnoreCase)
        Private ReadOnly ExecCall As New Regex("^\s*(EXEC(UTE)?\s+)?(\[?dbo\]?\.)?\[?(?<name>\w+)\]?(\s+(?<args>.*?))?\s*;?\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        Private ReadOnly DeleteAliasFrom As New Regex("^\s*DELETE\s+(?!FROM\b)\w+\s+FROM\s+", RegexOptions.IgnoreCase)
        Private ReadOnly DeleteNoFrom As New Regex("^\s*DELETE\s+(?!FROM\b)", RegexOptions.IgnoreCase)
        Private ReadOnly BinaryLiteral As New Regex("\b0x([0-9A-Fa-f]*)\b")

        Public Function Translate(aBatch As String) As List(Of BatchStatement)
            Dim lResult As New List(Of BatchStatement)
            For Each lText As String In SplitBatch(aBatch)
                If SetOption.IsMatch(lText) OrElse TransactionLine.IsMatch(lText) Then Continue For
                Dim lFirstWord As String = FirstWord(lText)
                If lFirstWord.StartsWith("EXEC", StringComparison.OrdinalIgnoreCase) OrElse IsBareProcedure(lFirstWord, lResult.Count = 0) Then
                    Dim lMatch As Match = ExecCall.Match(lText)
                    Dim lArgs As String = OutsideQuotes(lMatch.Groups("args").Value.Trim(), AddressOf BinaryLiterals)
                    lResult.Add(New BatchStatement With {.ProcName = lMatch.Groups("name").Value, .ProcArgs = lArgs, .CallArgs = CallArguments(lArgs)})
                Else
                    lText = DeleteNoFrom.Replace(DeleteAliasFrom.Replace(lText, "DELETE FROM "), "DELETE FROM ")
                    lResult.Add(New BatchStatement With {.Sql = OutsideQuotes(lText, AddressOf BinaryLiterals)})
                End If
            Next
            Return lResult
        End Function

        ''' <summary>
        ''' A line starts a new statement when it begins with a statement word, a SET option or a
        ''' procedure name (pf...), outside any string literal and bracket; other lines continue the
        ''' statement before them.
        ''' </summary>
        Private Function SplitBatch(aBatch As String) As List(Of String)
            Dim lResult As New List(Of String)
            Dim lCurrent As New StringBuilder
            Dim lInQuote As Boolean = False
            Dim lDepth As Integer = 0
            For Each lLine As String In aBatch.Replace(vbCrLf, vbLf).Split(ChrW(10))
                Dim lWord As String = FirstWord(lLine)
                Dim lStarts As Boolean = StatementWords.Contains(lWord) OrElse SetOption.IsMatch(lLine) OrElse lWord.StartsWith("pf", StringComparison.OrdinalIgnoreCase)
                If Not lInQuote AndAlso lDepth = 0 AndAlso lStarts AndAlso lCurrent.ToString().Trim().Length > 0 Then
                    lResult.Add(lCurrent.ToString())
                    lCurrent.Clear()
                End If
                If lCurrent.Length > 0 Then lCurrent.Append(vbLf)
                lCurrent.Append(lLine)
                For Each lChar As Char In lLine
                    If lChar = "'"c Then
                        lInQuote = Not lInQuote
                    ElseIf Not lInQuote AndAlso lChar = "("c Then
                        lDepth += 1
                    ElseIf Not lInQuote AndAlso lChar = ")"c Then
                        lDepth -= 1
                    End If
                Next
            Next
            If lCurrent.ToString().Trim().Length > 0 Then lResult.Add(lCurrent.ToString())
            Return lResult
        End Function

        ''' <summary>
        ''' A PostgreSQL function takes at most 100 arguments, so a longer list goes as
        ''' ARRAY[(a1)::text, ..., (aN)::text]::text[].
        ''' </summary>
        Private Function CallArguments(aArgs As String) As String
            Dim lArgs As New List(Of String)
            Dim lStart As Integer = 0
            Dim lInQuote As Boolean = False
            Dim lDepth As Integer = 0
            For i As Integer = 0 To aArgs.Length - 1
                Select Case aArgs(i)
                    Case "'"c : lInQuote = Not lInQuote
                    Case "("c : If Not lInQuote Then lDepth += 1
                    Case ")"c : If Not lInQuote Then lDepth -= 1
                    Case ","c
                        If Not lInQuote AndAlso lDepth = 0 Then
                            lArgs.Add(aArgs.Substring(lStart, i - lStart).Trim())
                            lStart = i + 1
                        End If
                End Select
            Next
            lArgs.Add(aArgs.Substring(lStart).Trim())
            If lArgs.Count <= 100 Then Return aArgs
            Return "ARRAY[" & String.Join(", ", lArgs.Select(Function(a) "(" & a & ")::text")) & "]::text[]"
        End Function

        Private Function FirstWord(aText As String) As String
            Return Regex.Match(aText, "^\s*([A-Za-z_]\w*)").Groups(1).Value
        End Function

        ''' <summary>A procedure named without Exec: a pf... name, or any non-statement word opening the batch.</summary>
        Private Function IsBareProcedure(aWord As String, aIsFirst As Boolean) As Boolean
            If aWord.Length = 0 OrElse StatementWords.Contains(aWord) Then Return False
            Return aIsFirst OrElse aWord.StartsWith("pf", StringComparison.OrdinalIgnoreCase)
        End Function

        Private Function BinaryLiterals(aText As String) As String
            Return BinaryLiteral.Replace(aText, "'\x$1'::bytea")
        End Function

        ''' <summary>Applies a rewrite to the parts of the text that are not inside string literals.</summary>
        Private Function OutsideQuotes(aText As String, aRewrite As Func(Of String, String)) As String
            Dim lParts As String() = aText.Split("'"c)
            For i As Integer = 0 To lParts.Length - 1 Step 2
                lParts(i) = aRewrite(lParts(i))
            Next
            Return String.Join("'", lParts)
        End Function

    End Module

End Namespace
