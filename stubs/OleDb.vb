' Stand-in for the Jet/Access engine behind System.Data.OleDb, which this machine lacks (Mono's
' OleDb throws NotImplementedException). Compiled into the program only off Windows, in place of
' the framework's classes of the same names, with only the members that the data classes call. It
' hands them on to SQLite through Mono.Data.Sqlite; the database file named by the connection
' string is created from hfad.sql beside the program when it does not exist yet.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb
  Public Class OleDbConnection
    Implements IDisposable
    Friend Connection As SqliteConnection
    Private FileName As String

    Public Sub New(ByVal connectionString As String)
      For Each part As String In connectionString.Split(";"c)
        If part.Trim.StartsWith("Data Source=", StringComparison.OrdinalIgnoreCase) Then
          FileName = part.Substring(part.IndexOf("="c) + 1).Trim
        End If
      Next
      ' OLE DB takes |DataDirectory| from the application domain, else the program's folder.
      Dim dataDirectory As String = CStr(AppDomain.CurrentDomain.GetData("DataDirectory"))
      If dataDirectory Is Nothing Then dataDirectory = AppDomain.CurrentDomain.BaseDirectory
      FileName = FileName.Replace("|DataDirectory|", dataDirectory & "\").Replace("\", "/")
      Connection = New SqliteConnection("Data Source=" & FileName)
    End Sub

    Public Sub Open()
      Dim isNew As Boolean = Not IO.File.Exists(FileName)
      Connection.Open()
      If isNew Then
        Using cmd As New SqliteCommand(IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "hfad.sql")), Connection)
          cmd.ExecuteNonQuery()
        End Using
      End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
      Connection.Dispose()
    End Sub
  End Class

  Public Class OleDbParameter
    Public Value As Object
    Public OleDbType As OleDbType
  End Class

  Public Class OleDbParameterCollection
    Friend Items As New List(Of OleDbParameter)

    Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As OleDbParameter
      Dim param As New OleDbParameter With {.Value = value}
      Items.Add(param)
      Return param
    End Function
  End Class

  Public Class OleDbCommand
    Public ReadOnly Parameters As New OleDbParameterCollection
    Private Sql As String
    Private Cnn As OleDbConnection

    Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
      Sql = cmdText
      Cnn = connection
    End Sub

    ' OLE DB binds its ? markers in order, as SQLite does with unnamed parameters.
    Private Function ToSqlite() As SqliteCommand
      Dim cmd As New SqliteCommand(Sql, Cnn.Connection)
      For Each param As OleDbParameter In Parameters.Items
        cmd.Parameters.Add(New SqliteParameter With {.Value = param.Value})
      Next
      Return cmd
    End Function

    Public Function ExecuteNonQuery() As Integer
      Using cmd As SqliteCommand = ToSqlite()
        Return cmd.ExecuteNonQuery()
      End Using
    End Function

    Public Function ExecuteReader() As OleDbDataReader
      Return New OleDbDataReader(ToSqlite().ExecuteReader())
    End Function
  End Class

  Public Class OleDbDataReader
    Implements IDisposable
    Private Reader As SqliteDataReader

    Friend Sub New(ByVal dataReader As SqliteDataReader)
      Reader = dataReader
    End Sub

    Public Function Read() As Boolean
      Return Reader.Read()
    End Function

    Default Public ReadOnly Property Item(ByVal name As String) As Object
      Get
        Return Reader(name)
      End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
      Reader.Dispose()
    End Sub
  End Class
End Namespace
