' Stand-in for SQL Server's query processor: translates the T-SQL that this project sends into SQLite
' statements and runs them through Mono.Data.Sqlite. Batches are split into statements, IF/ELSE and
' BEGIN..END blocks are run here, stored procedures are kept in the table sys_procedures.
Imports System.Text
Imports Mono.Data.Sqlite

Friend Class TSqlEngine
   Private Class Tok
      Public Text As String
      Public Kind As Char   ' w word, s string, q quoted identifier, n number, v @variable, t #temp, p punctuation
      Public Sub New(text As String, kind As Char)
         Me.Text = text
         Me.Kind = kind
      End Sub
      Public ReadOnly Property Up As String
         Get
            Return If(Kind = "w"c, Text.ToUpperInvariant, Text)
         End Get
      End Property
   End Class

   Private Class Node
      Public Toks As List(Of Tok)         ' a statement, or the condition of an IF
      Public Body As List(Of Node)        ' BEGIN..END block
      Public ThenN, ElseN As Node
   End Class

   Private ReadOnly Db As SqliteConnection
   Public Changed As Integer
   Private Stopped As Boolean
   Private Results As New List(Of DataTable)

   Private Shared ReadOnly Starts As New HashSet(Of String) From {"SELECT", "INSERT", "UPDATE", "DELETE", "CREATE", "DROP", "ALTER", "DECLARE", "SET", "EXEC", "EXECUTE", "IF", "ELSE", "BEGIN", "END", "PRINT", "RETURN", "TRUNCATE"}
   Private Shared ReadOnly GeoMethods As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {"STX", "STY", "STSrid", "STAsBinary", "STAsText", "MakeValid", "STCentroid", "STGeometryType"}
   Private Shared ReadOnly TextTypes As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {"nvarchar", "varchar", "nchar", "char", "ntext", "text"}
   Private Shared _registered As Boolean

   Public Sub New(db As SqliteConnection)
      Me.Db = db
   End Sub

   ''' <summary>Readies a newly opened connection: the procedure table and the sysobjects view.</summary>
   Public Shared Sub Prepare(c As SqliteConnection)
      If Not _registered Then
         SqliteFunction.RegisterFunction(GetType(GeoFunction))
         _registered = True
      End If
      Using cmd As New SqliteCommand("CREATE TABLE IF NOT EXISTS sys_procedures (NAME TEXT PRIMARY KEY COLLATE NOCASE, DEFINITION TEXT);" &
            "CREATE TEMP VIEW IF NOT EXISTS sysobjects AS SELECT rowid AS id, rowid AS object_id, name, " &
            "CASE type WHEN 'table' THEN 'U' WHEN 'view' THEN 'V' ELSE 'TR' END AS type, CASE type WHEN 'table' THEN 'U' WHEN 'view' THEN 'V' ELSE 'TR' END AS xtype " &
            "FROM main.sqlite_master WHERE type IN ('table','view','trigger') AND name NOT LIKE 'sqlite%' AND name <> 'sys_procedures' " &
            "UNION ALL SELECT 1000000 + rowid, 1000000 + rowid, NAME, 'P', 'P' FROM main.sys_procedures", c)
         cmd.ExecuteNonQuery()
      End Using
   End Sub

   ' ---------------------------------------------------------------- tokens
   Private Shared Function Tokenize(sql As String) As List(Of Tok)
      Dim l As New List(Of Tok)
      Dim i = 0, n = sql.Length
      While i < n
         Dim c = sql(i)
         Dim st = i
         If Char.IsWhiteSpace(c) Then
            i += 1
         ElseIf c = "-"c AndAlso i + 1 < n AndAlso sql(i + 1) = "-"c Then
            While i < n AndAlso sql(i) <> vbLf : i += 1 : End While
         ElseIf c = "/"c AndAlso i + 1 < n AndAlso sql(i + 1) = "*"c Then
            Dim e = sql.IndexOf("*/", i + 2)
            i = If(e < 0, n, e + 2)
         ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso i + 1 < n AndAlso sql(i + 1) = "'"c) Then
            If c <> "'"c Then i += 1 : st = i
            i += 1
            While i < n
               If sql(i) = "'"c Then
                  If i + 1 < n AndAlso sql(i + 1) = "'"c Then i += 2 : Continue While
                  Exit While
               End If
               i += 1
            End While
            If i >= n Then Throw New SqlException("Unclosed quotation mark after the character string '" & sql.Substring(st) & "'.")
            i += 1
            l.Add(New Tok(sql.Substring(st, i - st), "s"c))
         ElseIf c = "["c OrElse c = """"c Then
            Dim e = sql.IndexOf(If(c = "["c, "]"c, """"c), i + 1)
            If e < 0 Then Throw New SqlException("Unclosed quoted identifier near '" & sql.Substring(st) & "'.")
            i = e + 1
            l.Add(New Tok("""" & sql.Substring(st + 1, e - st - 1) & """", "q"c))
         ElseIf c = "@"c OrElse c = "#"c OrElse Char.IsLetter(c) OrElse c = "_"c Then
            i += 1
            While i < n AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse sql(i) = "_"c OrElse sql(i) = "$"c OrElse (sql(i) = c AndAlso i = st + 1 AndAlso c <> "_"c)) : i += 1 : End While
            l.Add(New Tok(sql.Substring(st, i - st), If(c = "@"c, "v"c, If(c = "#"c, "t"c, "w"c))))
         ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < n AndAlso Char.IsDigit(sql(i + 1))) Then
            While i < n AndAlso (Char.IsDigit(sql(i)) OrElse sql(i) = "."c) : i += 1 : End While
            l.Add(New Tok(sql.Substring(st, i - st), "n"c))
         Else
            Dim two = If(i + 1 < n, sql.Substring(i, 2), "")
            If two = "::" OrElse two = "<>" OrElse two = "<=" OrElse two = ">=" OrElse two = "!=" OrElse two = "||" Then i += 2 Else i += 1
            l.Add(New Tok(sql.Substring(st, i - st), "p"c))
         End If
      End While
      Return l
   End Function

   Private Shared Function Render(toks As IEnumerable(Of Tok)) As String
      Dim sb As New StringBuilder
      Dim prev As Tok = Nothing
      For Each t In toks
         If prev IsNot Nothing AndAlso Not (prev.Text = "." OrElse prev.Text = "(" OrElse t.Text = "." OrElse t.Text = "," OrElse t.Text = ")" OrElse (t.Text = "(" AndAlso prev.Kind = "w"c)) Then sb.Append(" "c)
         sb.Append(t.Text)
         prev = t
      Next
      Return sb.ToString
   End Function

   ''' <summary>Index of the parenthesis that closes the one at position open.</summary>
   Private Shared Function Closing(l As List(Of Tok), open As Integer) As Integer
      Dim d = 0
      For i = open To l.Count - 1
         If l(i).Kind = "p"c AndAlso l(i).Text = "(" Then d += 1
         If l(i).Kind = "p"c AndAlso l(i).Text = ")" Then d -= 1 : If d = 0 Then Return i
      Next
      Throw New SqlException("Incorrect syntax: missing ')'.")
   End Function

   ''' <summary>The arguments between the parentheses at open and close, split at commas of that level.</summary>
   Private Shared Function Args(l As List(Of Tok), open As Integer, close As Integer) As List(Of List(Of Tok))
      Dim res As New List(Of List(Of Tok))
      Dim cur As New List(Of Tok)
      Dim d = 0
      For i = open + 1 To close - 1
         Dim t = l(i)
         If t.Text = "(" Then d += 1
         If t.Text = ")" Then d -= 1
         If d = 0 AndAlso t.Kind = "p"c AndAlso t.Text = "," Then
            res.Add(cur) : cur = New List(Of Tok)
         Else
            cur.Add(t)
         End If
      Next
      If cur.Count > 0 OrElse res.Count > 0 Then res.Add(cur)
      Return res
   End Function

   ' ---------------------------------------------------------------- parsing
   Private Shared Function Parse(l As List(Of Tok)) As List(Of Node)
      Dim pos = 0
      Dim res As New List(Of Node)
      While pos < l.Count
         Dim nd = ParseOne(l, pos)
         If nd IsNot Nothing Then res.Add(nd)
      End While
      Return res
   End Function

   Private Shared Function IsWord(l As List(Of Tok), i As Integer, ParamArray words() As String) As Boolean
      Return i < l.Count AndAlso l(i).Kind = "w"c AndAlso words.Contains(l(i).Up)
   End Function

   Private Shared Function ParseOne(l As List(Of Tok), ByRef pos As Integer) As Node
      If l(pos).Text = ";" Then pos += 1 : Return Nothing
      If IsWord(l, pos, "IF") Then
         pos += 1
         Dim nd As New Node With {.Toks = New List(Of Tok)}
         Dim d = 0
         While pos < l.Count AndAlso Not (d = 0 AndAlso IsStartAt(l, pos, nd.Toks))
            If l(pos).Text = "(" Then d += 1
            If l(pos).Text = ")" Then d -= 1
            nd.Toks.Add(l(pos)) : pos += 1
         End While
         If pos >= l.Count Then Throw New SqlException("Incorrect syntax near the end of the IF statement.")
         nd.ThenN = ParseOne(l, pos)
         While pos < l.Count AndAlso l(pos).Text = ";" : pos += 1 : End While
         If IsWord(l, pos, "ELSE") Then
            pos += 1
            nd.ElseN = ParseOne(l, pos)
         End If
         Return nd
      End If
      If IsWord(l, pos, "BEGIN") AndAlso Not IsWord(l, pos + 1, "TRAN", "TRANSACTION") Then
         pos += 1
         Dim nd As New Node With {.Body = New List(Of Node)}
         While Not IsWord(l, pos, "END")
            If pos >= l.Count Then Throw New SqlException("Incorrect syntax: BEGIN without END.")
            Dim c = ParseOne(l, pos)
            If c IsNot Nothing Then nd.Body.Add(c)
         End While
         pos += 1
         Return nd
      End If
      If IsWord(l, pos, "END", "ELSE") Then Throw New SqlException("Incorrect syntax near the keyword '" & l(pos).Up & "'.")
      Dim st As New Node With {.Toks = New List(Of Tok)}
      ' CREATE PROCEDURE / VIEW takes the rest of the batch.
      Dim p = pos + If(IsWord(l, pos + 1, "OR") AndAlso IsWord(l, pos + 2, "ALTER"), 2, 0)
      If IsWord(l, pos, "CREATE", "ALTER") AndAlso IsWord(l, p + 1, "PROC", "PROCEDURE", "VIEW") Then
         st.Toks.AddRange(l.Skip(pos)) : pos = l.Count
         Return st
      End If
      Dim depth = 0, caseDepth = 0
      st.Toks.Add(l(pos)) : pos += 1
      While pos < l.Count
         Dim t = l(pos)
         If t.Text = ";" Then pos += 1 : Exit While
         If t.Text = "(" Then depth += 1
         If t.Text = ")" Then depth -= 1
         If IsWord(l, pos, "CASE") Then caseDepth += 1
         If depth = 0 AndAlso IsWord(l, pos, "END") AndAlso caseDepth > 0 Then
            caseDepth -= 1
         ElseIf depth = 0 AndAlso caseDepth = 0 AndAlso IsStartAt(l, pos, st.Toks) Then
            Exit While
         End If
         st.Toks.Add(t) : pos += 1
      End While
      Return st
   End Function

   ''' <summary>True when the word at i begins a new statement after the tokens cur of the current one.</summary>
   Private Shared Function IsStartAt(l As List(Of Tok), i As Integer, cur As List(Of Tok)) As Boolean
      If l(i).Kind <> "w"c OrElse Not Starts.Contains(l(i).Up) Then Return False
      If cur.Count = 0 Then Return True
      Dim prev = cur(cur.Count - 1).Up
      Dim first = cur(0).Up
      Select Case l(i).Up
         Case "SELECT"
            If {"UNION", "ALL", "EXCEPT", "INTERSECT", "AS", "("}.Contains(prev) Then Return False
            If first = "INSERT" AndAlso Not cur.Any(Function(t) t.Kind = "w"c AndAlso (t.Up = "VALUES" OrElse t.Up = "SELECT")) Then Return False
         Case "SET"
            If first = "UPDATE" Then Return False
         Case "DELETE", "UPDATE"
            If prev = "ON" Then Return False
         Case "IF"
            If IsWord(l, i + 1, "EXISTS", "NOT") AndAlso {"TABLE", "VIEW", "PROC", "PROCEDURE", "INDEX", "TRIGGER"}.Contains(prev) Then Return False
      End Select
      Return True
   End Function

   ' ---------------------------------------------------------------- translation
   Private Shared Function W(text As String) As Tok
      Return New Tok(text, "w"c)
   End Function
   Private Shared Function Pn(text As String) As Tok
      Return New Tok(text, "p"c)
   End Function

   ''' <summary>Name of an object reference without schema and brackets: dbo.[X] gives X.</summary>
   Private Shared Function PlainName(s As String) As String
      s = s.Replace("[", "").Replace("]", "").Replace("""", "")
      Return s.Substring(s.LastIndexOf("."c) + 1)
   End Function

   Private Shared Function Translate(l As List(Of Tok)) As List(Of Tok)
      Dim o As New List(Of Tok)
      Dim limits As New Dictionary(Of Integer, String)
      Dim depth = 0
      Dim i = 0
      While i < l.Count
         Dim t = l(i)
         Dim u = t.Up
         Dim nextIsParen = i + 1 < l.Count AndAlso l(i + 1).Text = "("
         If t.Kind = "w"c AndAlso (u = "DBO" OrElse (u = "SYS" AndAlso IsWord(l, i + 2, "OBJECTS"))) AndAlso i + 1 < l.Count AndAlso l(i + 1).Text = "." Then
            i += 2 : Continue While                                    ' dbo.X -> X, sys.objects -> objects
         ElseIf t.Kind = "q"c AndAlso t.Text.ToUpperInvariant = """DBO""" AndAlso i + 1 < l.Count AndAlso l(i + 1).Text = "." Then
            i += 2 : Continue While
         ElseIf u = "OBJECTS" AndAlso i > 0 AndAlso l(i - 1).Text = "." Then
            o.Add(W("sysobjects"))
         ElseIf t.Kind = "t"c Then
            ' The TEMP table lasts until this SQLite connection closes and no other connection
            ' sees it, while SQL Server drops a #table made in a procedure when the procedure ends
            ' and shares ##tables with other sessions.
            If o.Count >= 1 AndAlso o(o.Count - 1).Up = "TABLE" AndAlso o.Count >= 2 AndAlso o(o.Count - 2).Up = "CREATE" Then o.Insert(o.Count - 1, W("TEMP"))
            o.Add(New Tok("""" & t.Text & """", "q"c))
         ElseIf u = "@@IDENTITY" OrElse (u = "SCOPE_IDENTITY" AndAlso nextIsParen) Then
            ' last_insert_rowid keeps its value across batches and calls on the connection and
            ' gives 0 before any insert, where SCOPE_IDENTITY covers only the current scope and
            ' gives NULL when that scope inserted nothing.
            o.Add(W("last_insert_rowid")) : o.Add(Pn("(")) : o.Add(Pn(")"))
            i += If(u = "@@IDENTITY", 1, 3) : Continue While
         ElseIf u = "GETDATE" AndAlso nextIsParen Then
            ' SQLite's datetime gives text in whole seconds, not a datetime value with
            ' milliseconds as GETDATE does.
            o.AddRange({W("datetime"), Pn("("), New Tok("'now'", "s"c), Pn(","), New Tok("'localtime'", "s"c), Pn(")")})
            i += 3 : Continue While
         ElseIf u = "ISNULL" AndAlso nextIsParen Then
            o.Add(W("IFNULL"))
         ElseIf u = "LEN" AndAlso nextIsParen Then
            ' LENGTH counts trailing spaces, which LEN leaves out, so LEN('ab  ') is 2 in SQL
            ' Server but 4 here.
            o.Add(W("LENGTH"))
         ElseIf u = "TOP" AndAlso o.Count > 0 AndAlso (o(o.Count - 1).Up = "SELECT" OrElse o(o.Count - 1).Up = "DISTINCT") Then
            Dim e = If(l(i + 1).Text = "(", Closing(l, i + 1), i + 1)
            Dim n = Render(Translate(l.GetRange(i + 1, e - i)))
            ' TOP n PERCENT is dropped with no limit at all, so every row comes back.
            If IsWord(l, e + 1, "PERCENT") Then e += 1 Else limits(depth) = n
            i = e + 1 : Continue While
         ElseIf u = "WITH" AndAlso nextIsParen AndAlso IsWord(l, i + 2, "NOLOCK") Then
            i = Closing(l, i + 1) + 1 : Continue While
         ElseIf (u = "ON" OrElse u = "TEXTIMAGE_ON") AndAlso i + 1 < l.Count AndAlso l(i + 1).Text.ToUpperInvariant = """PRIMARY""" Then
            i += 2 : Continue While
         ElseIf u = "CLUSTERED" OrElse u = "NONCLUSTERED" Then
            ' dropped
         ElseIf u = "MAX" AndAlso i > 0 AndAlso l(i - 1).Text = "(" AndAlso i + 1 < l.Count AndAlso l(i + 1).Text = ")" Then
            o.RemoveAt(o.Count - 1) : depth -= 1
            i += 2 : Continue While                                    ' nvarchar(max) -> nvarchar
         ElseIf u = "IDENTITY" AndAlso nextIsParen Then
            ' ID int IDENTITY(1,1) [NOT NULL] [PRIMARY KEY] -> ID INTEGER PRIMARY KEY AUTOINCREMENT
            o(o.Count - 1) = W("INTEGER")
            o.AddRange({W("PRIMARY"), W("KEY"), W("AUTOINCREMENT")})
            ' The seed and increment of IDENTITY(s, i) are skipped, so SQLite numbers the rows
            ' from 1 up by 1 in every case.
            i = Closing(l, i + 1) + 1
            Dim j = i
            While j < l.Count AndAlso l(j).Text <> "," AndAlso l(j).Text <> ")"
               If IsWord(l, j, "PRIMARY") AndAlso IsWord(l, j + 1, "KEY") Then l = New List(Of Tok)(l) : l.RemoveRange(j, 2) : Continue While
               j += 1
            End While
            ' a table-level PRIMARY KEY (ID) constraint is left out
            For k = j To l.Count - 1
               If IsWord(l, k, "PRIMARY") AndAlso IsWord(l, k + 1, "KEY") Then
                  Dim s = k
                  If IsWord(l, k - 2, "CONSTRAINT") Then s = k - 2
                  If s > 0 AndAlso l(s - 1).Text = "," Then s -= 1
                  Dim e = k + 2
                  While e < l.Count AndAlso l(e).Text <> "(" : e += 1 : End While
                  e = Closing(l, e)
                  If IsWord(l, e + 1, "WITH") Then e = Closing(l, e + 2)
                  l = New List(Of Tok)(l) : l.RemoveRange(s, e - s + 1)
                  Exit For
               End If
            Next
            Continue While
         ElseIf u = "OBJECT_ID" AndAlso nextIsParen Then
            Dim e = Closing(l, i + 1)
            Dim a = Args(l, i + 1, e)
            Dim nm = Translate(a(0))
            If nm.Count = 1 AndAlso nm(0).Kind = "s"c Then nm(0) = New Tok("'" & PlainName(nm(0).Text.Trim("'"c)) & "'", "s"c)
            o.AddRange(Tokenize("(SELECT id FROM sysobjects WHERE name = " & Render(nm) & If(a.Count > 1, " AND type = " & Render(Translate(a(1))), "") & ")"))
            i = e + 1 : Continue While
         ElseIf u = "OBJECTPROPERTY" AndAlso nextIsParen Then
            Dim e = Closing(l, i + 1)
            Dim a = Args(l, i + 1, e)
            Dim prop = a(1)(0).Text.Trim("'"c).ToUpperInvariant
            ' Any property other than these four gives type '?', so the test is false, while SQL
            ' Server answers many more properties.
            Dim typ = If(prop = "ISPROCEDURE", "P", If(prop = "ISVIEW", "V", If(prop = "ISUSERTABLE" OrElse prop = "ISTABLE", "U", "?")))
            ' the id is tested outside the subquery, so a column such as sysobjects' own id names the outer row
            o.AddRange(Tokenize("(" & Render(Translate(a(0))) & " IN (SELECT id FROM sysobjects WHERE type = '" & typ & "'))"))
            i = e + 1 : Continue While
         ElseIf (u = "GEOMETRY" OrElse u = "GEOGRAPHY") AndAlso i + 2 < l.Count AndAlso l(i + 1).Text = "::" Then
            ' geometry::STGeomFromText(a, b) -> GEO('STGeomFromText', a, b)
            Dim e = Closing(l, i + 3)
            Dim a = Args(l, i + 3, e)
            o.AddRange({W("GEO"), Pn("("), New Tok("'" & l(i + 2).Text & "'", "s"c)})
            For Each x In a
               o.Add(Pn(",")) : o.AddRange(Translate(x))
            Next
            o.Add(Pn(")"))
            i = e + 1 : Continue While
         ElseIf t.Text = "." AndAlso i + 1 < l.Count AndAlso l(i + 1).Kind = "w"c AndAlso GeoMethods.Contains(l(i + 1).Text) AndAlso o.Count > 0 Then
            ' receiver.Method(args) -> GEO('Method', receiver, args)
            Dim s = o.Count - 1
            If o(s).Text = ")" Then
               Dim d = 0
               For s = o.Count - 1 To 0 Step -1
                  If o(s).Text = ")" Then d += 1
                  If o(s).Text = "(" Then d -= 1 : If d = 0 Then Exit For
               Next
               If s > 0 AndAlso o(s - 1).Kind = "w"c Then s -= 1
            Else
               While s >= 2 AndAlso o(s - 1).Text = "." : s -= 2 : End While
            End If
            Dim recv = o.GetRange(s, o.Count - s)
            o.RemoveRange(s, o.Count - s)
            o.AddRange({W("GEO"), Pn("("), New Tok("'" & l(i + 1).Text & "'", "s"c), Pn(",")})
            o.AddRange(recv)
            i += 2
            If i < l.Count AndAlso l(i).Text = "(" Then
               Dim e = Closing(l, i)
               For Each x In Args(l, i, e)
                  o.Add(Pn(",")) : o.AddRange(Translate(x))
               Next
               i = e + 1
            End If
            o.Add(Pn(")"))
            Continue While
         ElseIf t.Text = "+" AndAlso ((o.Count > 0 AndAlso o(o.Count - 1).Kind = "s"c) OrElse (i + 1 < l.Count AndAlso l(i + 1).Kind = "s"c)) Then
            o.Add(Pn("||"))                                            ' 'text' + x joins strings
         Else
            If t.Text = "(" Then depth += 1
            If t.Text = ")" Then
               If limits.ContainsKey(depth) Then o.AddRange({W("LIMIT"), New Tok(limits(depth), "n"c)}) : limits.Remove(depth)
               depth -= 1
            End If
            o.Add(t)
         End If
         i += 1
      End While
      If limits.ContainsKey(0) Then o.AddRange({W("LIMIT"), New Tok(limits(0), "n"c)})
      If IsWord(o, 0, "CREATE") AndAlso (IsWord(o, 1, "TABLE") OrElse IsWord(o, 2, "TABLE")) Then
         ' text columns compare without case, as with SQL Server's default collation
         For k = o.Count - 1 To 2 Step -1
            ' NOCASE folds only ASCII letters and comparisons keep trailing spaces, so 'é' = 'É'
            ' and 'a' = 'a ' are false here but true under SQL Server's default collation; SQLite
            ' also does not enforce declared lengths, so text that is too long is stored instead
            ' of raising a truncation error.
            If (o(k).Kind = "w"c OrElse o(k).Kind = "q"c) AndAlso TextTypes.Contains(o(k).Text.Trim(""""c)) AndAlso (o(k - 1).Kind = "w"c OrElse o(k - 1).Kind = "q"c) AndAlso (o(k - 2).Text = "," OrElse o(k - 2).Text = "(") Then
               Dim e = If(k + 1 < o.Count AndAlso o(k + 1).Text = "(", Closing(o, k + 1), k)
               o.InsertRange(e + 1, {W("COLLATE"), W("NOCASE")})
            End If
         Next
      End If
      Return o
   End Function

   ' ---------------------------------------------------------------- execution
   ''' <summary>Runs a batch of T-SQL; gives its result sets.</summary>
   Public Function RunBatch(sql As String, pars As Dictionary(Of String, Object)) As List(Of DataTable)
      Try
         RunNodes(Parse(Tokenize(sql)), pars)
      Catch ex As Exception When Not TypeOf ex Is SqlException
         Throw New SqlException(System.Text.RegularExpressions.Regex.Replace(ex.Message, "^SQLite error\s+", ""), ex)
      End Try
      Return Results
   End Function

   ''' <summary>Runs a stored procedure with the given parameters; gives its result sets.</summary>
   Public Function RunProcedure(name As String, pars As Dictionary(Of String, Object)) As List(Of DataTable)
      Try
         CallProc(name, pars)
      Catch ex As Exception When Not TypeOf ex Is SqlException
         Throw New SqlException(System.Text.RegularExpressions.Regex.Replace(ex.Message, "^SQLite error\s+", ""), ex)
      End Try
      Return Results
   End Function

   Private Sub RunNodes(nodes As List(Of Node), vars As Dictionary(Of String, Object))
      For Each nd In nodes
         If Stopped Then Exit Sub
         If nd.Body IsNot Nothing Then
            RunNodes(nd.Body, vars)
         ElseIf nd.ThenN IsNot Nothing Then
            Dim cond = Scalar("SELECT CASE WHEN " & Render(Translate(nd.Toks)) & " THEN 1 ELSE 0 END", vars)
            Dim br = If(CLng(cond) = 1, nd.ThenN, nd.ElseN)
            If br IsNot Nothing Then RunNodes(New List(Of Node) From {br}, vars)
         Else
            RunStatement(nd.Toks, vars)
         End If
      Next
   End Sub

   Private Sub RunStatement(l As List(Of Tok), vars As Dictionary(Of String, Object))
      Dim u0 = l(0).Up
      Dim u1 = If(l.Count > 1, l(1).Up, "")
      Dim p = If(u1 = "OR", 3, 1)
      Select Case u0
         Case "PRINT"
            ' PRINT is dropped without evaluating its expression, so no message is raised as SQL
            ' Server does.
            Return
         Case "RETURN"
            ' Any RETURN value is ignored, and only the stop of the batch or procedure takes
            ' effect.
            Stopped = True
         Case "SET"
            ' Only SET @variable is run, so options such as SET NOCOUNT ON are ignored, and the
            ' value is not converted to the variable's declared type.
            If l(1).Kind = "v"c Then vars(l(1).Text.Substring(1)) = Scalar("SELECT " & Render(Translate(l.Skip(3).ToList)), vars)
         Case "DECLARE"
            For Each d In Args(New List(Of Tok)({Pn("(")}.Concat(l.Skip(1)).Concat({Pn(")")})), 0, l.Count)
               Dim eq = d.FindIndex(Function(t) t.Text = "=")
               ' The declared type is ignored and the variable holds whatever SQLite computes, so
               ' DECLARE @s varchar(2) = 'abc' keeps 'abc', where SQL Server truncates it to 'ab'.
               vars(d(0).Text.Substring(1)) = If(eq < 0, DBNull.Value, Scalar("SELECT " & Render(Translate(d.Skip(eq + 1).ToList)), vars))
            Next
         Case "CREATE", "ALTER"
            If IsWord(l, p, "PROC", "PROCEDURE") Then
               Dim nm = PlainName(Render(NameToks(l, p + 1)))
               Dim exists = CLng(Scalar("SELECT COUNT(*) FROM sys_procedures WHERE NAME = @n", New Dictionary(Of String, Object) From {{"n", nm}})) > 0
               If u0 = "CREATE" AndAlso p = 1 AndAlso exists Then Throw New SqlException("There is already an object named '" & nm & "' in the database.")
               If u0 = "ALTER" AndAlso Not exists Then Throw New SqlException("Cannot alter '" & nm & "' because it does not exist.")
               Exec("INSERT OR REPLACE INTO sys_procedures (NAME, DEFINITION) VALUES (@n, @d)", New Dictionary(Of String, Object) From {{"n", nm}, {"d", Render(l)}})
            Else
               RunSql(l, vars)
            End If
         Case "DROP"
            If IsWord(l, 1, "PROC", "PROCEDURE") Then
               Dim ifEx = IsWord(l, 2, "IF")
               Dim nm = PlainName(Render(NameToks(l, If(ifEx, 4, 2))))
               If Exec("DELETE FROM sys_procedures WHERE NAME = @n", New Dictionary(Of String, Object) From {{"n", nm}}) = 0 AndAlso Not ifEx Then
                  Throw New SqlException("Cannot drop the procedure '" & nm & "', because it does not exist or you do not have permission.")
               End If
            Else
               RunSql(l, vars)
            End If
         Case "EXEC", "EXECUTE"
            Dim nt = NameToks(l, 1)
            Dim pars As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
            Dim rest = l.Skip(1 + nt.Count).ToList
            If rest.Count > 0 Then
               Dim pos = 0
               For Each a In Args(New List(Of Tok)({Pn("(")}.Concat(rest).Concat({Pn(")")})), 0, rest.Count + 1)
                  Dim nm = If(a.Count > 2 AndAlso a(0).Kind = "v"c AndAlso a(1).Text = "=", a(0).Text.Substring(1), "#" & pos)
                  If nm.StartsWith("@") Then nm = nm.Substring(1)
                  Dim ex = If(nm.StartsWith("#"), a, a.Skip(2).ToList)
                  pars(nm) = Scalar("SELECT " & Render(Translate(ex)), vars)
                  pos += 1
               Next
            End If
            CallProc(PlainName(Render(nt)), pars)
         Case Else
            RunSql(l, vars)
      End Select
   End Sub

   ''' <summary>The tokens of an object name (schema.name) starting at i.</summary>
   Private Shared Function NameToks(l As List(Of Tok), i As Integer) As List(Of Tok)
      Dim e = i + 1
      While e + 1 < l.Count AndAlso l(e).Text = "." : e += 2 : End While
      Return l.GetRange(i, Math.Min(e, l.Count) - i)
   End Function

   Private Sub CallProc(name As String, given As Dictionary(Of String, Object))
      Dim def = Scalar("SELECT DEFINITION FROM sys_procedures WHERE NAME = @n", New Dictionary(Of String, Object) From {{"n", PlainName(name)}})
      If def Is Nothing OrElse IsDBNull(def) Then Throw New SqlException("Could not find stored procedure '" & name & "'.")
      Dim l = Tokenize(CStr(def))
      Dim i = l.FindIndex(Function(t) t.Kind = "w"c AndAlso (t.Up = "PROC" OrElse t.Up = "PROCEDURE"))
      i += 1 + NameToks(l, i + 1).Count
      Dim asAt = i
      Dim d = 0
      While asAt < l.Count AndAlso Not (d = 0 AndAlso IsWord(l, asAt, "AS"))
         If l(asAt).Text = "(" Then d += 1
         If l(asAt).Text = ")" Then d -= 1
         asAt += 1
      End While
      Dim head = l.GetRange(i, asAt - i)
      If head.Count > 0 AndAlso head(0).Text = "(" AndAlso Closing(head, 0) = head.Count - 1 Then head = head.GetRange(1, head.Count - 2)
      Dim vars As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
      Dim pos = 0
      Dim known As New List(Of String)
      For Each a In Args(New List(Of Tok)({Pn("(")}.Concat(head).Concat({Pn(")")})), 0, head.Count + 1)
         If a.Count = 0 Then Continue For
         Dim pn = a(0).Text.Substring(1)
         known.Add(pn)
         Dim eq = a.FindIndex(Function(t) t.Text = "=")
         If given.ContainsKey(pn) Then
            vars(pn) = given(pn)
         ElseIf given.ContainsKey("#" & pos) Then
            vars(pn) = given("#" & pos)
         ElseIf eq >= 0 Then
            ' OUTPUT markers are only skipped, and a procedure's output values are never passed
            ' back to the caller.
            Dim ex = a.Skip(eq + 1).TakeWhile(Function(t) Not (t.Kind = "w"c AndAlso {"OUTPUT", "OUT", "READONLY"}.Contains(t.Up))).ToList
            vars(pn) = Scalar("SELECT " & Render(Translate(ex)), vars)
         Else
            Throw New SqlException("Procedure or function '" & name & "' expects parameter '@" & pn & "', which was not supplied.")
         End If
         pos += 1
      Next
      For Each k In given.Keys
         If Not k.StartsWith("#") AndAlso Not known.Contains(k, StringComparer.OrdinalIgnoreCase) Then Throw New SqlException("Procedure or function " & name & " has too many arguments specified (no parameter @" & k & ").")
      Next
      Dim body = l.Skip(asAt + 1).ToList
      Dim wasStopped = Stopped
      RunNodes(Parse(body), vars)
      Stopped = wasStopped
   End Sub

   ''' <summary>Runs one translated statement; a statement with columns adds a result set.</summary>
   Private Sub RunSql(l As List(Of Tok), vars As Dictionary(Of String, Object))
      Dim dt = Query(Render(Translate(l)), vars)
      If dt IsNot Nothing Then Results.Add(dt)
   End Sub

   Private Function Scalar(sql As String, vars As Dictionary(Of String, Object)) As Object
      Dim dt = Query(sql, vars)
      If dt Is Nothing OrElse dt.Rows.Count = 0 Then Return Nothing
      Return dt.Rows(0)(0)
   End Function

   Private Function Exec(sql As String, vars As Dictionary(Of String, Object)) As Integer
      Dim before = Changed
      Query(sql, vars)
      Dim n = Changed - before
      Changed = before
      Return n
   End Function

   Private Function Query(sql As String, vars As Dictionary(Of String, Object)) As DataTable
      Using cmd As New SqliteCommand(sql, Db)
         For Each v In Tokenize(sql).Where(Function(x) x.Kind = "v"c).Select(Function(x) x.Text).Distinct
            Dim k = v.Substring(1)
            If vars Is Nothing OrElse Not vars.ContainsKey(k) Then Throw New SqlException("Must declare the scalar variable """ & v & """.")
            Dim val = vars(k)
            If val Is Nothing Then val = DBNull.Value
            ' Decimal becomes Double, so values beyond about 15 significant digits lose precision,
            ' unlike SQL Server's decimal.
            If TypeOf val Is Decimal Then val = CDbl(val)
            cmd.Parameters.Add(New SqliteParameter(v, val))
         Next
         Using r = cmd.ExecuteReader()
            Dim dt As DataTable = Nothing
            If r.FieldCount > 0 Then
               dt = New DataTable
               Dim rows As New List(Of Object())
               While r.Read()
                  Dim a(r.FieldCount - 1) As Object
                  r.GetValues(a)
                  rows.Add(a)
               End While
               For col = 0 To r.FieldCount - 1
                  Dim c = col
                  Dim nm = r.GetName(c)
                  If nm = "" Then nm = "Column" & (c + 1)
                  Dim baseName = nm, k = 0
                  While dt.Columns.Contains(nm) : k += 1 : nm = baseName & k : End While
                  Dim types = rows.Select(Function(x) x(c)).Where(Function(x) Not IsDBNull(x) AndAlso x IsNot Nothing).Select(Function(x) x.GetType).Distinct.ToList
                  ' The column type comes from the values read: mixed types give Object and an
                  ' all-NULL column takes the provider's field type, whereas SQL Server's result
                  ' columns keep their declared type.
                  dt.Columns.Add(nm, If(types.Count = 1, types(0), If(types.Count = 0, r.GetFieldType(c), GetType(Object))))
               Next
               For Each a In rows
                  dt.Rows.Add(a)
               Next
            End If
            If r.RecordsAffected > 0 AndAlso {"INSERT", "UPDATE", "DELETE"}.Contains(sql.TrimStart.Split(" "c)(0).ToUpperInvariant) Then Changed += r.RecordsAffected
            Return dt
         End Using
      End Using
   End Function
End Class
