' Stand-ins for the COM libraries of the Jet engine that the program calls, ADOX.Catalog and
' JRO.JetEngine; there is no COM here. They work on the SQLite database files of the OleDb stand-in
' (OleDb.vb). Marshal.FinalReleaseComObject takes the place of the runtime's, which under Mono
' refuses every object that is not a COM object: there is no COM reference to release.
Imports Mono.Data.Sqlite

Namespace Global.ADOX

  Public Class Catalog
    Public ReadOnly Property ActiveConnection As Object

    ''' <summary>
    ''' Makes the empty database file that Data Source names; an existing file is refused.
    ''' </summary>
    Public Sub Create(ConnectionString As String)
      IO.File.Open(System.Data.OleDb.OleDbConnection.DataSourcePath(ConnectionString), IO.FileMode.CreateNew).Dispose()
      _ActiveConnection = ConnectionString
    End Sub

  End Class

End Namespace

Namespace Global.JRO

  Public Class JetEngine

    ''' <summary>
    ''' Writes a compacted copy of the source database to the destination, which must not exist.
    ''' </summary>
    Public Sub CompactDatabase(SourceConnection As String, Destconnection As String)
      Using Source As New System.Data.OleDb.OleDbConnection(SourceConnection)
        Source.Open()
        Using cmd As New SqliteCommand("VACUUM INTO ?", Source.Sqlite)
          cmd.Parameters.Add(New SqliteParameter With {.Value = System.Data.OleDb.OleDbConnection.DataSourcePath(Destconnection)})
          cmd.ExecuteNonQuery()
        End Using
      End Using
    End Sub

  End Class

End Namespace

Namespace Global.System.Runtime.InteropServices

  Public NotInheritable Class Marshal

    Public Shared Function FinalReleaseComObject(o As Object) As Integer
      Return 0
    End Function

  End Class

End Namespace
