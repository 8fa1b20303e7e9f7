Public Module Miscellaneous

  ''' <summary>
  ''' Every Catch in the program hands its error here. The user is told what went wrong, and the
  ''' error is added to the day's log file in the LogFiles folder. FileName, ProcedureName and
  ''' LineNumber, when given, say where the error was caught.
  ''' </summary>
  Public Sub DisplayException(ex As Exception, Optional FileName As String = "", Optional ProcedureName As String = "",
                              Optional LineNumber As Integer = 0)

    Dim Location As String = FileName & If(ProcedureName.Length = 0, "", " " & ProcedureName) &
                             If(LineNumber = 0, "", " (line " & LineNumber.ToString & ")")

    Try
      ' The log path is empty until SetUpEnvironment has run; nothing is recorded before then.
      If AppSpecific.GetLogFilePath.Length > 0 Then
        IO.File.AppendAllText(AppSpecific.MakeFileSpec(AppSpecific.GetLogFilePath, "ErrorLog_" & AppSpecific.GetNumericDateString(Now) & ".txt"),
                              Format(Now, "MM/dd/yyyy HH:mm:ss") & "  " & Location.Trim & vbCrLf & ex.ToString & vbCrLf & vbCrLf)
      End If
    Catch exLog As Exception
      ' A log that cannot be written must not hide the error being reported.
    End Try

    MsgBox("An error has occurred" & If(Location.Trim.Length = 0, "", " in " & Location.Trim) & ":" & vbCrLf & vbCrLf & ex.Message,
           MsgBoxStyle.Exclamation, "Error")

  End Sub

  ''' <summary>
  ''' A worksheet column's letters: 1 gives "A", 26 gives "Z", 27 gives "AA".
  ''' </summary>
  Public Function GetExcelColumnName(ColumnNumber As Integer) As String
    Dim ColumnName As String = ""

    While ColumnNumber > 0
      ColumnName = Chr(Asc("A") + (ColumnNumber - 1) Mod 26) & ColumnName
      ColumnNumber = (ColumnNumber - 1) \ 26
    End While

    Return ColumnName
  End Function

  ''' <summary>
  ''' The extension without its dot, or an empty string when the name has none.
  ''' </summary>
  Public Function GetFileNameExtension(FileSpec As String) As String
    Dim Dot As Integer = FileSpec.LastIndexOf(Period)

    Return If(Dot > FileSpec.LastIndexOfAny({"\"c, "/"c}), FileSpec.Substring(Dot + 1), EmptyString)
  End Function

End Module
