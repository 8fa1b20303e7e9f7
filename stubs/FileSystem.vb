' Stand-in for My.Computer.FileSystem, whose DeleteFile fails for every file under Mono (it calls
' DeleteDirectory). It serves the members the program calls, each through the Visual Basic
' run-time's Microsoft.VisualBasic.FileIO.FileSystem, which does the work.
Imports VbFileSystem = Microsoft.VisualBasic.FileIO.FileSystem

Namespace My

  Partial Friend Class MyComputer
    Public Shadows ReadOnly Property FileSystem As New MyFileSystem
  End Class

  Friend Class MyFileSystem

    Public Sub CopyFile(SourceFileName As String, DestinationFileName As String, Optional Overwrite As Boolean = False)
      VbFileSystem.CopyFile(SourceFileName, DestinationFileName, Overwrite)
    End Sub

    Public Sub CreateDirectory(Directory As String)
      VbFileSystem.CreateDirectory(Directory)
    End Sub

    Public Sub DeleteFile(File As String, ShowUI As FileIO.UIOption, Recycle As FileIO.RecycleOption)
      VbFileSystem.DeleteFile(File, ShowUI, Recycle)
    End Sub

    Public Function FileExists(File As String) As Boolean
      Return VbFileSystem.FileExists(File)
    End Function

    Public Function OpenTextFileReader(File As String) As IO.StreamReader
      Return VbFileSystem.OpenTextFileReader(File)
    End Function

    Public Function OpenTextFileWriter(File As String, Append As Boolean, Encoding As Text.Encoding) As IO.StreamWriter
      Return VbFileSystem.OpenTextFileWriter(File, Append, Encoding)
    End Function

    Public Function ReadAllText(File As String, Encoding As Text.Encoding) As String
      Return VbFileSystem.ReadAllText(File, Encoding)
    End Function

    Public Sub RenameFile(File As String, NewName As String)
      VbFileSystem.RenameFile(File, NewName)
    End Sub

  End Class

End Namespace
