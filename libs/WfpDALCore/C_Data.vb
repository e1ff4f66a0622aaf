Imports Microsoft.Data.SqlClient

''' <summary>
''' Database access of the programs over one shared connection. The connection opens on first use with
''' C_ConnStr.ConnStr(), or with the string given to Instance. While a transaction is open
''' (BeginTransaction) every command runs in it until Commit or Rollback.
''' </summary>
Public Class C_Data
   Private Shared _conn As SqlConnection
   Private Shared _tr As SqlTransaction

   ''' <summary>Opens the shared connection with this string (a different open one is closed first); Nothing when it cannot be opened.</summary>
   Public Shared Function Instance(ByVal ConnString As String) As SqlConnection
      If _conn IsNot Nothing AndAlso _conn.ConnectionString = ConnString Then Return _conn
      CloseConnection()
      Dim c As New SqlConnection(ConnString)
      Try
         c.Open()
      Catch ex As Exception
         Return Nothing
      End Try
      _conn = c
      Return _conn
   End Function

   Private Shared Function Connection() As SqlConnection
      If _conn Is Nothing Then
         Dim c As New SqlConnection(C_ConnStr.ConnStr())
         c.Open()
         _conn = c
      End If
      Return _conn
   End Function

   ''' <summary>The string of the open connection, else the one from the ini file.</summary>
   Public Shared Function GetSqlConnectionString() As String
      Return If(_conn IsNot Nothing, _conn.ConnectionString, C_ConnStr.ConnStr())
   End Function

   Public Shared Sub CloseConnection()
      If _conn Is Nothing Then Exit Sub
      _tr = Nothing
      _conn.Close()
      _conn = Nothing
   End Sub

   Public Shared Sub BeginTransaction()
      _tr = Connection().BeginTransaction()
   End Sub
   ''' <summary>Commits the open transaction; without one nothing happens.</summary>
   Public Shared Sub Commit()
      EndTransaction(True)
   End Sub
   ''' <summary>Rolls the open transaction back; without one nothing happens.</summary>
   Public Shared Sub Rollback()
      EndTransaction(False)
   End Sub
   Private Shared Sub EndTransaction(ByVal doCommit As Boolean)
      If _tr Is Nothing Then Exit Sub
      Dim t = _tr
      _tr = Nothing
      If doCommit Then t.Commit() Else t.Rollback()
   End Sub

   Private Shared Function Command(ByVal sql As String, ByVal pars() As SqlParameter) As SqlCommand
      Dim cmd As New SqlCommand(sql, Connection(), _tr)
      ' A text without blanks names a stored procedure; otherwise it is SQL, whose @names take the parameters.
      If sql.Trim <> "" AndAlso Not sql.Trim.Any(Function(c) Char.IsWhiteSpace(c)) Then cmd.CommandType = CommandType.StoredProcedure
      If pars IsNot Nothing Then cmd.Parameters.AddRange(pars)
      Return cmd
   End Function

   ''' <summary>The rows of a SELECT statement.</summary>
   Public Shared Function Table(ByVal sql As String) As DataTable
      Return Table(sql, Nothing)
   End Function
   ''' <summary>The rows of a stored procedure (or of SQL) called with the parameters.</summary>
   Public Shared Function Table(ByVal Prozedur As String, ByVal SqlPar() As SqlParameter) As DataTable
      Dim dt As New DataTable
      Using da As New SqlDataAdapter(Command(Prozedur, SqlPar))
         da.Fill(dt)
      End Using
      Return dt
   End Function

   ''' <summary>Runs SQL, or a stored procedure named by a text without blanks; gives the number of rows changed.</summary>
   Public Shared Function ExecuteSQL(ByVal sql As String, ByVal ParamArray SqlPar() As SqlParameter) As Integer
      Return Command(sql, SqlPar).ExecuteNonQuery()
   End Function

   Public Shared Function ParBindInt32(ByVal Name As String, ByVal Value As Object) As SqlParameter
      Return New SqlParameter("@" & Name, SqlDbType.Int) With {.Value = If(IsNothing(Value) OrElse IsDBNull(Value), DBNull.Value, CObj(CInt(Value)))}
   End Function
   Public Shared Function ParBindNVarCh(ByVal Name As String, ByVal Size As Integer, ByVal Value As Object) As SqlParameter
      Return New SqlParameter("@" & Name, SqlDbType.NVarChar, Size) With {.Value = If(IsNothing(Value) OrElse IsDBNull(Value), DBNull.Value, CObj(CStr(Value)))}
   End Function
   Public Shared Function ParBindDec(ByVal Name As String, ByVal Precision As Byte, ByVal Scale As Byte, ByVal Value As Object) As SqlParameter
      Return New SqlParameter("@" & Name, SqlDbType.Decimal) With {.Precision = Precision, .Scale = Scale, .Value = If(IsNothing(Value) OrElse IsDBNull(Value), DBNull.Value, CObj(Math.Round(CDec(Value), Scale)))}
   End Function
End Class
