' Stand-in for Microsoft.Data.SqlClient.SqlConnection and SqlTransaction: the connection opens a SQLite
' database file (Data Source = folder, Initial Catalog = file in it) through Mono.Data.Sqlite.
Imports System.IO
Imports Mono.Data.Sqlite

Public Class SqlConnection
   Friend Db As SqliteConnection
   Friend ActiveTransaction As SqlTransaction
   Public Property ConnectionString As String

   Public Sub New(connectionString As String)
      Me.ConnectionString = connectionString
   End Sub

   ''' <summary>Value of the first key of the connection string that matches one of the names ("" if none).</summary>
   Friend Function Part(ParamArray names() As String) As String
      ' Values are not unquoted, a ';' inside quotes still splits, and the first matching key
      ' wins; SqlClient's parser honours quotes and uses the last occurrence of a key.
      For Each p In If(ConnectionString, "").Split(";"c)
         Dim i = p.IndexOf("="c)
         If i > 0 AndAlso names.Any(Function(n) String.Equals(p.Substring(0, i).Trim, n, StringComparison.OrdinalIgnoreCase)) Then Return p.Substring(i + 1).Trim
      Next
      Return ""
   End Function

   Friend ReadOnly Property DataSource As String
      Get
         Return Part("Data Source", "Server", "Address", "Addr")
      End Get
   End Property
   Friend ReadOnly Property Database As String
      Get
         Return Part("Initial Catalog", "Database")
      End Get
   End Property
   ''' <summary>The database file: Initial Catalog in the Data Source folder, ".sqlite" added when it has no extension.</summary>
   Friend ReadOnly Property DatabaseFile As String
      Get
         Dim f = Database
         If Path.GetExtension(f) = "" Then f &= ".sqlite"
         Return Path.Combine(DataSource, f)
      End Get
   End Property
   Public Sub Open()
      If Db IsNot Nothing Then Throw New InvalidOperationException("The connection is already open.")
      ' SqlClient opens the login's default database when no Initial Catalog is given, where this
      ' stub refuses.
      If Database = "" Then Throw New SqlException("Cannot open database: no Initial Catalog given.")
      If Not Directory.Exists(DataSource) Then Throw New SqlException("A network-related error occurred: the server (folder) '" & DataSource & "' was not found.")
      Dim c As New SqliteConnection("Data Source=" & DatabaseFile & ";Version=3")
      Try
         c.Open()
         TSqlEngine.Prepare(c)
      Catch ex As Exception
         c.Dispose()
         Throw New SqlException("Cannot open database """ & Database & """: " & ex.Message, ex)
      End Try
      Db = c
   End Sub

   Public Sub Close()
      If ActiveTransaction IsNot Nothing Then ActiveTransaction.Rollback()
      If Db IsNot Nothing Then Db.Dispose()
      Db = Nothing
   End Sub

   Public Function BeginTransaction() As SqlTransaction
      If Db Is Nothing Then Throw New InvalidOperationException("BeginTransaction requires an open connection.")
      If ActiveTransaction IsNot Nothing Then Throw New InvalidOperationException("SqlConnection does not support parallel transactions.")
      ActiveTransaction = New SqlTransaction(Me, Db.BeginTransaction())
      Return ActiveTransaction
   End Function
End Class

Public Class SqlTransaction
   Private _tr As SqliteTransaction
   Private ReadOnly Connection As SqlConnection

   Friend Sub New(conn As SqlConnection, tr As SqliteTransaction)
      Connection = conn
      _tr = tr
   End Sub
   Public Sub Commit()
      Finish(True)
   End Sub
   Public Sub Rollback()
      Finish(False)
   End Sub
   Private Sub Finish(keep As Boolean)
      If _tr Is Nothing Then Throw New InvalidOperationException("This SqlTransaction has completed; it is no longer usable.")
      If keep Then _tr.Commit() Else _tr.Rollback()
      _tr.Dispose()
      _tr = Nothing
      Connection.ActiveTransaction = Nothing
   End Sub
End Class
