Imports System.Data.OleDb
''' <summary>
''' One link as the three tables hold it. A record that is not found has ID 0.
''' </summary>
Public Class UrlRecord
  ''' <summary>
  ''' An ID of 0 is what GetRecord hands back when no row matches, so callers test ID to tell a miss
  ''' from a hit.
  ''' </summary>
  Public ID As Integer = 0
  Public URL As String = ""
  Public Path As String = ""
  ''' <summary>
  ''' STime takes the moment the object is made; InsertNewURL stores that value and UpdateURL never
  ''' changes it.
  ''' </summary>
  Public STime As Date = Now
  Public Checked As Boolean = False
End Class

''' <summary>
''' One of the tables Downloading, Completed and Failed of the database that My.Settings.Cnn names.
''' </summary>
Public Class UrlTable(Of T As {UrlRecord, New})
  ''' <summary>
  ''' The table name is joined into each SQL text as it stands, while every value goes in as a ?
  ''' parameter.
  ''' </summary>
  Private TableName As String

  Public Sub New(ByVal Table As String)
    TableName = Table
  End Sub

  ''' <summary>
  ''' Rows come back in ID order, for example SELECT * FROM Completed ORDER BY ID for Completeds.
  ''' </summary>
  Public Function GetRecords() As T()
    Return Query("SELECT * FROM " & TableName & " ORDER BY ID").ToArray()
  End Function

  ''' <summary>
  ''' With no match this gives a new T with ID 0; with several, the first row the reader returns.
  ''' </summary>
  Public Function GetRecord(ByVal url As String) As T
    Return FirstOf(Query("SELECT * FROM " & TableName & " WHERE URL = ?", url))
  End Function

  Public Function GetRecord(ByVal id As Integer) As T
    Return FirstOf(Query("SELECT * FROM " & TableName & " WHERE ID = ?", id))
  End Function

  ''' <summary>
  ''' The item's ID is not sent, and the result is the count of rows affected, not the row's new ID.
  ''' </summary>
  Public Function InsertNewURL(ByVal item As UrlRecord) As Integer
    Return Execute("INSERT INTO " & TableName & " (URL, Path, STime, Checked) VALUES (?, ?, ?, ?)", item.URL, item.Path, item.STime, item.Checked)
  End Function

  Public Function RemoveRecord(ByVal id As Integer) As Integer
    Return Execute("DELETE FROM " & TableName & " WHERE ID = ?", id)
  End Function

  ''' <summary>
  ''' Writes URL, Path and Checked to the row whose ID equals item.ID; a result of 0 means no row
  ''' had that ID.
  ''' </summary>
  Public Function UpdateURL(ByVal item As UrlRecord) As Integer
    Return Execute("UPDATE " & TableName & " SET URL = ?, Path = ?, Checked = ? WHERE ID = ?", item.URL, item.Path, item.Checked, item.ID)
  End Function

  Private Function FirstOf(ByVal records As List(Of T)) As T
    If records.Count > 0 Then Return records(0)
    Return New T
  End Function

  ''' <summary>
  ''' Values are added in the order of the ? markers, because OLE DB binds them by position, not by
  ''' name.
  ''' </summary>
  Private Function NewCommand(ByVal sql As String, ByVal cnn As OleDbConnection, ByVal values() As Object) As OleDbCommand
    Dim cmd As New OleDbCommand(sql, cnn)
    For Each value As Object In values
      ' Jet refuses a date passed with its milliseconds as a time stamp.
      Dim param As OleDbParameter = cmd.Parameters.AddWithValue("?", value)
      If TypeOf value Is Date Then param.OleDbType = OleDbType.Date
    Next
    ' Opening here hands back a ready command, and the caller's Using block is what closes the
    ' connection.
    cnn.Open()
    Return cmd
  End Function

  Private Function Execute(ByVal sql As String, ByVal ParamArray values() As Object) As Integer
    Using cnn As New OleDbConnection(My.Settings.Cnn)
      Return NewCommand(sql, cnn, values).ExecuteNonQuery()
    End Using
  End Function

  ''' <summary>
  ''' Each column goes through CInt, CStr, CDate or CBool, so a DBNull in any of them throws instead
  ''' of giving an empty value.
  ''' </summary>
  Private Function Query(ByVal sql As String, ByVal ParamArray values() As Object) As List(Of T)
    Dim records As New List(Of T)
    Using cnn As New OleDbConnection(My.Settings.Cnn)
      Using reader As OleDbDataReader = NewCommand(sql, cnn, values).ExecuteReader()
        While reader.Read()
          Dim item As New T
          item.ID = CInt(reader("ID"))
          item.URL = CStr(reader("URL"))
          item.Path = CStr(reader("Path"))
          item.STime = CDate(reader("STime"))
          item.Checked = CBool(reader("Checked"))
          records.Add(item)
        End While
      End Using
    End Using
    Return records
  End Function
End Class

''' <summary>
''' Each of the three classes binds UrlTable to one table name and its own record subclass, so
''' results from different tables have different types.
''' </summary>
Public Class Downloadings
  Inherits UrlTable(Of Downloadings.Downloading)
  Public Class Downloading
    Inherits UrlRecord
  End Class

  Public Sub New()
    MyBase.New("Downloading")
  End Sub
End Class

Public Class Completeds
  Inherits UrlTable(Of Completeds.Completed)
  Public Class Completed
    Inherits UrlRecord
  End Class

  Public Sub New()
    MyBase.New("Completed")
  End Sub
End Class

Public Class Faileds
  Inherits UrlTable(Of Faileds.Failed)
  Public Class Failed
    Inherits UrlRecord
  End Class

  Public Sub New()
    MyBase.New("Failed")
  End Sub
End Class
