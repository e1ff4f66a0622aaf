' Stand-in for Microsoft.Data.SqlClient's SqlCommand, SqlParameter(Collection), SqlDataAdapter and
' SqlException: the command's T-SQL is translated and run on SQLite by TSqlEngine.
Imports System.Data.Common

Public Class SqlCommand
   Public Property CommandText As String
   Public Property CommandType As CommandType = CommandType.Text
   Public Property Connection As SqlConnection
   Public Property Transaction As SqlTransaction
   Public ReadOnly Property Parameters As New SqlParameterCollection

   Public Sub New(cmdText As String, connection As SqlConnection, transaction As SqlTransaction)
      CommandText = cmdText
      Me.Connection = connection
      Me.Transaction = transaction
   End Sub

   ''' <summary>Runs the command; gives its result sets and the number of rows changed.</summary>
   Private Function Run(ByRef changed As Integer) As List(Of DataTable)
      If Connection Is Nothing OrElse Connection.Db Is Nothing Then Throw New InvalidOperationException("The command needs an open connection.")
      If Connection.ActiveTransaction IsNot Nothing AndAlso Transaction IsNot Connection.ActiveTransaction Then
         Throw New InvalidOperationException("The command requires the connection's pending transaction.")
      End If
      Dim pars As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
      For Each p As SqlParameter In Parameters
         ' A parameter whose Value is Nothing is later sent as NULL, where SqlClient treats it as
         ' not supplied.
         pars(p.ParameterName.TrimStart("@"c)) = p.Value
      Next
      Dim eng As New TSqlEngine(Connection.Db)
      Dim res As List(Of DataTable)
      If CommandType = CommandType.StoredProcedure Then
         res = eng.RunProcedure(CommandText, pars)
      Else
         res = eng.RunBatch(CommandText, pars)
      End If
      changed = eng.Changed
      Return res
   End Function

   ''' <summary>
   ''' Gives 0 when no row was inserted, updated or deleted, where SqlClient gives -1 for statements
   ''' of other kinds.
   ''' </summary>
   Public Function ExecuteNonQuery() As Integer
      Dim n As Integer
      Run(n)
      Return n
   End Function
   Public Function ExecuteReader() As IDataReader
      Dim res = Run(0)
      If res.Count = 0 Then res.Add(New DataTable)
      Return New DataTableReader(res.ToArray)
   End Function
End Class

Public Class SqlParameter
   Public Property ParameterName As String
   Public Property SqlDbType As SqlDbType = SqlDbType.NVarChar
   ''' <summary>
   ''' SqlDbType, Size, Precision and Scale are never read, so values reach SQLite unconverted and
   ''' untruncated, unlike SqlClient.
   ''' </summary>
   Public Property Size As Integer
   Public Property Precision As Byte
   Public Property Scale As Byte
   Public Property Value As Object

   Public Sub New(parameterName As String, dbType As SqlDbType)
      Me.ParameterName = parameterName
      SqlDbType = dbType
   End Sub
   Public Sub New(parameterName As String, dbType As SqlDbType, size As Integer)
      Me.New(parameterName, dbType)
      Me.Size = size
   End Sub
End Class

Public Class SqlParameterCollection
   Inherits System.Collections.ObjectModel.Collection(Of SqlParameter)
   Public Sub AddRange(values() As SqlParameter)
      For Each p In values
         Add(p)
      Next
   End Sub
End Class

Public Class SqlDataAdapter
   Implements IDisposable
   Public Property SelectCommand As SqlCommand
   Public Sub New(selectCommand As SqlCommand)
      Me.SelectCommand = selectCommand
   End Sub
   ''' <summary>Fills the table with the first result set; gives the number of rows added.</summary>
   Public Function Fill(dataTable As DataTable) As Integer
      Using r = SelectCommand.ExecuteReader()
         Dim before = dataTable.Rows.Count
         dataTable.Load(r)
         Return dataTable.Rows.Count - before
      End Using
   End Function
   Public Sub Dispose() Implements IDisposable.Dispose
   End Sub
End Class

Public Class SqlException
   Inherits DbException
   Friend Sub New(message As String, Optional inner As Exception = Nothing)
      MyBase.New(message, inner)
   End Sub
End Class
