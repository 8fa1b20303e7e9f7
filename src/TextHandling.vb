Public Module TextHandling

  Public Function EmptyStringIfNull(Value As Object) As String
    Return If(Value Is Nothing OrElse IsDBNull(Value), EmptyString, Value.ToString)
  End Function

  ''' <summary>
  ''' Doubles each apostrophe so the text can sit inside a quoted SQL literal.
  ''' </summary>
  Public Function FixApos(Text As String) As String
    Return Text.Replace(Apostrophe, Apostrophe & Apostrophe)
  End Function

  Public Function IsDigit(Character As String) As Boolean
    Return Character Like "#"
  End Function

  ''' <summary>
  ''' Puts a space before each capital letter that follows a lower-case one, so "RollingStockType"
  ''' gives "Rolling Stock Type" and "DCCStatus" stays as it is.
  ''' </summary>
  Public Function AddTitleSpaces(Text As String) As String
    Dim NewText As String = Left(Text, 1)

    For Counter As Integer = 1 To Text.Length - 1
      If Char.IsUpper(Text(Counter)) And Char.IsLower(Text(Counter - 1)) Then NewText &= Space
      NewText &= Text(Counter)
    Next

    Return NewText
  End Function

  ''' <summary>
  ''' Adds one message to those gathered so far, one a line, for a single MsgBox.
  ''' </summary>
  Public Sub AddText(ByRef Message As String, Text As String)
    Message &= If(Message.Length = 0, EmptyString, vbCrLf) & Text
  End Sub

  Public Function ZeroIfNull(Value As Object) As Object
    Return If(IsDBNull(Value), 0, Value)
  End Function

  ''' <summary>
  ''' Keeps the digits alone, so "123-456-789" gives "123456789".
  ''' </summary>
  Public Function RemoveNonDigits(Text As String) As String
    Dim Digits As String = EmptyString

    For Each Character As Char In Text
      If Char.IsDigit(Character) Then Digits &= Character
    Next

    Return Digits
  End Function

End Module
