' Stand-in for System.Data.OleDb and the Jet and ACE OLE DB providers behind it, which Mono does
' not implement and Linux cannot host. Compiled into the program, these classes take the place of
' System.Data's. A Jet database (Provider=Microsoft.Jet.OleDb.4.0;Data Source=<file>) is an SQLite
' file worked through Mono.Data.Sqlite, with Jet's SQL, types, text order and messages; an ACE
' workbook (Provider=Microsoft.ACE.OLEDB.12.0, .xls or .xlsx) is read with ExcelDataReader. Only
' the members the program calls are here.
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

  ''' <summary>
  ''' Jet's text order: without regard to case, punctuation before digits and letters.
  ''' </summary>
  <SqliteFunction(Name:="JETTEXT", FuncType:=FunctionType.Collation)>
  Friend Class JetTextCollation
    Inherits SqliteFunction

    Public Overrides Function Compare(param1 As String, param2 As String) As Integer
      Return String.Compare(param1, param2, Globalization.CultureInfo.InvariantCulture, Globalization.CompareOptions.IgnoreCase)
    End Function
  End Class

  Public Class OleDbConnection
    Implements IDisposable

    Public Property ConnectionString As String
    Friend Sqlite As SqliteConnection
    Friend Workbook As DataSet

    Shared Sub New()
      SqliteFunction.RegisterFunction(GetType(JetTextCollation))
    End Sub

    Public Sub New()
    End Sub

    Public Sub New(ConnectionString As String)
      Me.ConnectionString = ConnectionString
    End Sub

    ''' <summary>
    ''' The file that Data Source names, with the program's "\" as this system's separator.
    ''' </summary>
    Friend Shared Function DataSourcePath(ConnectionString As String) As String
      Dim Builder As New Common.DbConnectionStringBuilder With {.ConnectionString = ConnectionString}
      Return CStr(Builder("Data Source")).Replace("\"c, IO.Path.DirectorySeparatorChar)
    End Function

    Friend ReadOnly Property IsOpen As Boolean
      Get
        Return Sqlite IsNot Nothing OrElse Workbook IsNot Nothing
      End Get
    End Property

    Public Sub Open()
      Dim FileSpec As String = DataSourcePath(ConnectionString)

      If ConnectionString.IndexOf("Provider=Microsoft.ACE.", StringComparison.OrdinalIgnoreCase) > -1 Then
        Workbook = ReadWorkbook(FileSpec)
      Else
        ' Jet opens only an existing database; SQLite would make an empty one.
        If Not IO.File.Exists(FileSpec) Then Throw New IO.FileNotFoundException("Could not find file '" & FileSpec & "'.")
        Sqlite = New SqliteConnection("Data Source=" & FileSpec & ";Pooling=False")
        Sqlite.Open()
        Using cmd As New SqliteCommand("PRAGMA foreign_keys = ON", Sqlite)
          cmd.ExecuteNonQuery()
        End Using
      End If
    End Sub

    Public Sub Close()
      If Sqlite IsNot Nothing Then Sqlite.Dispose()
      Sqlite = Nothing
      Workbook = Nothing
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
      Close()
    End Sub

    Public Function BeginTransaction(Optional Level As IsolationLevel = IsolationLevel.Unspecified) As OleDbTransaction
      Return New OleDbTransaction(Sqlite.BeginTransaction())
    End Function

    ''' <summary>
    ''' The worksheets of a workbook as ACE lists them: TABLE_NAME such as Sheet1$, in quotes when
    ''' the name has a space.
    ''' </summary>
    Public Function GetOleDbSchemaTable(Schema As Guid, Restrictions As Object()) As DataTable
      Dim Tables As New DataTable

      Tables.Columns.Add("TABLE_NAME")
      For Each Sheet As DataTable In Workbook.Tables
        Tables.Rows.Add(If(Sheet.TableName.Contains(" "), "'" & Sheet.TableName & "$'", Sheet.TableName & "$"))
      Next
      Return Tables
    End Function

    ''' <summary>
    ''' Every row of every worksheet as data (HDR=NO), in columns F1, F2, ... from column A.
    ''' </summary>
    Private Shared Function ReadWorkbook(FileSpec As String) As DataSet
      Dim Sheets As New DataSet

      Using Stream As IO.Stream = IO.File.OpenRead(FileSpec),
            Reader As ExcelDataReader.IExcelDataReader = ExcelDataReader.ExcelReaderFactory.CreateReader(Stream)
        Do
          Dim Sheet As DataTable = Sheets.Tables.Add(Reader.Name)
          For Column As Integer = 1 To Reader.FieldCount
            Sheet.Columns.Add("F" & Column.ToString, GetType(Object))
          Next
          While Reader.Read
            Dim Row As DataRow = Sheet.NewRow
            For Column As Integer = 0 To Reader.FieldCount - 1
              If Reader.GetValue(Column) IsNot Nothing Then Row(Column) = Reader.GetValue(Column)
            Next
            Sheet.Rows.Add(Row)
          End While
        Loop While Reader.NextResult
      End Using
      Return Sheets
    End Function

  End Class

  Public Class OleDbTransaction
    Implements IDisposable

    Private ReadOnly Sqlite As SqliteTransaction

    Friend Sub New(Sqlite As SqliteTransaction)
      Me.Sqlite = Sqlite
    End Sub

    Public Sub Commit()
      Sqlite.Commit()
    End Sub

    Public Sub Rollback()
      Sqlite.Rollback()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
      Sqlite.Dispose()
    End Sub

  End Class

  ''' <summary>
  ''' OLE DB binds parameters by position; their names are labels only.
  ''' </summary>
  Public Class OleDbParameterCollection
    Friend ReadOnly Values As New List(Of Object)

    Public Sub AddWithValue(ParameterName As String, Value As Object)
      Values.Add(Value)
    End Sub

    Public Sub Clear()
      Values.Clear()
    End Sub

  End Class

  Public Class OleDbCommand
    Implements IDisposable

    Public Property CommandText As String
    Public Property Connection As OleDbConnection
    ''' <summary>
    ''' SQLite runs every command of a connection in its pending transaction.
    ''' </summary>
    Public Property Transaction As OleDbTransaction
    Public Property CommandType As CommandType = CommandType.Text
    Public ReadOnly Property Parameters As New OleDbParameterCollection

    Public Sub New()
    End Sub

    Public Sub New(CommandText As String, Connection As OleDbConnection)
      Me.CommandText = CommandText
      Me.Connection = Connection
    End Sub

    Public Function ExecuteNonQuery() As Integer
      Using cmd As SqliteCommand = ToSqlite()
        Try
          Return cmd.ExecuteNonQuery()
        Catch ex As SqliteException
          Throw JetException(ex)
        End Try
      End Using
    End Function

    ''' <summary>
    ''' The rows are read at once, so a reader that is dropped unclosed holds nothing open.
    ''' </summary>
    Public Function ExecuteReader() As OleDbDataReader
      Return New OleDbDataReader(Fill(New DataTable))
    End Function

    Public Function ExecuteScalar() As Object
      Dim Table As DataTable = Fill(New DataTable)
      Return If(Table.Rows.Count = 0, Nothing, Table.Rows(0)(0))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

    ''' <summary>
    ''' Adds the command's rows to Table, Jet's Long numbers as Integer. On a workbook,
    ''' SELECT * FROM [Sheet1$] gives that worksheet.
    ''' </summary>
    Friend Function Fill(Table As DataTable) As DataTable
      If Connection.Workbook IsNot Nothing Then
        Table.Load(Connection.Workbook.Tables(Regex.Match(CommandText, "\['?(.*?)\$'?\]").Groups(1).Value).CreateDataReader())
        Return Table
      End If

      Using cmd As SqliteCommand = ToSqlite(), Reader As SqliteDataReader = cmd.ExecuteReader()
        For Column As Integer = 0 To Reader.FieldCount - 1
          If Not Table.Columns.Contains(Reader.GetName(Column)) Then
            Table.Columns.Add(Reader.GetName(Column), If(Reader.GetFieldType(Column) Is GetType(Long), GetType(Integer), Reader.GetFieldType(Column)))
          End If
        Next
        While Reader.Read
          Dim Row As DataRow = Table.NewRow
          For Column As Integer = 0 To Reader.FieldCount - 1
            Row(Reader.GetName(Column)) = If(TypeOf Reader.GetValue(Column) Is Long, CInt(Reader.GetValue(Column)), Reader.GetValue(Column))
          Next
          Table.Rows.Add(Row)
          Row.AcceptChanges()
        End While
      End Using
      Return Table
    End Function

    Friend Function ToSqlite() As SqliteCommand
      Dim Sql As String = CommandText.Replace("@@IDENTITY", "last_insert_rowid()")

      If Regex.IsMatch(Sql, "^\s*(CREATE|ALTER) TABLE", RegexOptions.IgnoreCase) Then
        Sql = Regex.Replace(Sql, "\bAutoIncrement PRIMARY KEY", "INTEGER PRIMARY KEY AUTOINCREMENT", RegexOptions.IgnoreCase)
        Sql = Regex.Replace(Sql, "\bText\b(\(\d+\))?", "$0 COLLATE JETTEXT", RegexOptions.IgnoreCase)
      End If

      Dim cmd As New SqliteCommand(Sql, Connection.Sqlite)
      For Each Value As Object In Parameters.Values
        cmd.Parameters.Add(New SqliteParameter With {.Value = Value})
      Next
      Return cmd
    End Function

    ''' <summary>
    ''' SQLite's constraint failures with the messages of Jet that the program looks for. For a
    ''' refused DELETE, the table named is the first one holding rows that refer to those deleted.
    ''' </summary>
    Friend Function JetException(ex As SqliteException) As Exception
      Dim Delete As Match = Regex.Match(CommandText, "^\s*DELETE FROM (\w+)(.*)$", RegexOptions.IgnoreCase)

      If ex.Message.Contains("UNIQUE constraint failed") Then
        Return New Exception("The changes you requested to the table were not successful because they would create duplicate values in the index, primary key, or relationship. " &
                             "Change the data in the field or fields that contain duplicate data, remove the index, or redefine the index to permit duplicate entries and try again.", ex)
      ElseIf ex.Message.Contains("FOREIGN KEY constraint failed") And Delete.Success Then
        Dim References As New List(Of String())
        Using cmd As New SqliteCommand("SELECT m.name, f.""from"", f.""to"" FROM sqlite_master AS m, pragma_foreign_key_list(m.name) AS f " &
                                       "WHERE m.type = 'table' AND f.""table"" = ? COLLATE NOCASE", Connection.Sqlite)
          cmd.Parameters.Add(New SqliteParameter With {.Value = Delete.Groups(1).Value})
          Using Reader As SqliteDataReader = cmd.ExecuteReader()
            While Reader.Read
              References.Add({Reader.GetString(0), Reader.GetString(1), Reader.GetString(2)})
            End While
          End Using
        End Using
        For Each Reference As String() In References
          Using cmd As New SqliteCommand("SELECT COUNT(*) FROM [" & Reference(0) & "] WHERE [" & Reference(1) & "] IN (SELECT [" & Reference(2) & "] FROM " &
                                         Delete.Groups(1).Value & Delete.Groups(2).Value & ")", Connection.Sqlite)
            If CLng(cmd.ExecuteScalar()) > 0 Then
              Return New Exception("The record cannot be deleted or changed because table '" & Reference(0) & "' includes related records.", ex)
            End If
          End Using
        Next
      End If
      Return ex
    End Function

  End Class

  Public Class OleDbDataReader
    Implements IDisposable

    Private ReadOnly Rows As DataRowCollection
    Private Position As Integer = -1

    Friend Sub New(Table As DataTable)
      Rows = Table.Rows
    End Sub

    Public Function Read() As Boolean
      Position += 1
      Return Position < Rows.Count
    End Function

    Default Public ReadOnly Property Item(Ordinal As Integer) As Object
      Get
        Return Rows(Position)(Ordinal)
      End Get
    End Property

    Public Function GetInt32(Ordinal As Integer) As Integer
      Return CInt(Item(Ordinal))
    End Function

    Public Function GetString(Ordinal As Integer) As String
      Return CStr(Item(Ordinal))
    End Function

    Public Sub Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

  End Class

  Public Class OleDbDataAdapter
    Implements IDisposable

    Public Property SelectCommand As OleDbCommand
    Friend Builder As OleDbCommandBuilder

    Public Sub New(SelectCommand As OleDbCommand)
      Me.SelectCommand = SelectCommand
    End Sub

    Public Sub New(SelectCommandText As String, Connection As OleDbConnection)
      Me.New(New OleDbCommand(SelectCommandText, Connection))
    End Sub

    ''' <summary>
    ''' A closed connection is opened for the call and closed again, as ADO.NET does.
    ''' </summary>
    Public Function Fill(Table As DataTable) As Integer
      Dim Connection As OleDbConnection = SelectCommand.Connection
      Dim WasClosed As Boolean = Not Connection.IsOpen
      Dim RowsBefore As Integer = Table.Rows.Count

      If WasClosed Then Connection.Open()
      Try
        Return SelectCommand.Fill(Table).Rows.Count - RowsBefore
      Finally
        If WasClosed Then Connection.Close()
      End Try
    End Function

    ''' <summary>
    ''' Inserts the rows added to Table and updates those changed, found by their key, with the
    ''' statements an OleDbCommandBuilder makes from the SELECT.
    ''' </summary>
    Public Function Update(Table As DataTable) As Integer
      Using Adapter As New SqliteDataAdapter(SelectCommand.ToSqlite()),
            CommandBuilder As New SqliteCommandBuilder(Adapter) With {.QuotePrefix = Builder.QuotePrefix, .QuoteSuffix = Builder.QuoteSuffix,
                                                                  .ConflictOption = ConflictOption.OverwriteChanges}
        Try
          Return Adapter.Update(Table)
        Catch ex As SqliteException
          Throw SelectCommand.JetException(ex)
        End Try
      End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

  End Class

  Public Class OleDbCommandBuilder
    Public Property QuotePrefix As String
    Public Property QuoteSuffix As String

    Public Sub New(Adapter As OleDbDataAdapter)
      Adapter.Builder = Me
    End Sub

  End Class

  Public NotInheritable Class OleDbSchemaGuid
    Public Shared ReadOnly Tables As New Guid("c8b52229-5cf3-11ce-ade5-00aa0044773d")
  End Class

End Namespace
