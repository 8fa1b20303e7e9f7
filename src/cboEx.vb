''' <summary>
''' A ComboBox filled from a lookup table on AppSpecific.cn, one ComboListBoxItem a row. While their
''' flags are on, Delete clears the selection (saved as no value) and Insert selects the entry whose
''' value is DefaultValueKey.
''' </summary>
Public Class cboEx
  Inherits ComboBox

  Public Property TableName As String
  Public Property ValueField As String
  Public Property NameField As String
  Public Property WhereClause As String
  Public Property SortByName As Boolean
  ''' <summary>
  ''' The field's default lookup key; -1 means there is none.
  ''' </summary>
  Public Property DefaultValueKey As Integer = -1
  Public Property DeleteKeyEnabled As Boolean = True
  Public Property InsertKeyEnabled As Boolean = True

  ''' <summary>
  ''' WhereClause is SQL, such as "(ColorID = 7) OR (IsActive)"; a blank one lists every row. With
  ''' AllItemsChoice an "~ All Records" entry with value 0 comes first.
  ''' </summary>
  Public Sub Populate(TableName As String, ValueField As String, NameField As String, WhereClause As String,
                      SortByName As Boolean, AllItemsChoice As Boolean)
    Dim da As OleDb.OleDbDataAdapter
    Dim dt As New DataTable

    Me.TableName = TableName
    Me.ValueField = ValueField
    Me.NameField = NameField
    Me.WhereClause = WhereClause
    Me.SortByName = SortByName

    Try
      Items.Clear()
      If AllItemsChoice Then Items.Add(New ComboListBoxItem("~ All Records", 0))

      da = New OleDb.OleDbDataAdapter("SELECT " & ValueField & ", " & NameField & " FROM " & TableName &
                                      If(String.IsNullOrWhiteSpace(WhereClause), "", " WHERE " & WhereClause) &
                                      " ORDER BY " & If(SortByName, NameField, ValueField), AppSpecific.cn)
      da.Fill(dt)
      For Each dr As DataRow In dt.Rows
        Items.Add(New ComboListBoxItem(CStr(dr(NameField)), CInt(dr(ValueField))))
      Next
      dt.Dispose()
      da.Dispose()
    Catch ex As Exception
      DisplayException(ex)
    End Try
  End Sub

  Public Sub SetSpecialKeysEnabled(DeleteKey As Boolean, InsertKey As Boolean)
    DeleteKeyEnabled = DeleteKey
    InsertKeyEnabled = InsertKey
  End Sub

  Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
    Select Case e.KeyCode
      Case Keys.Delete
        If DeleteKeyEnabled Then SelectedIndex = NoSelection
      Case Keys.Insert
        If InsertKeyEnabled And DefaultValueKey > -1 Then ControlHandling.SetComboListBox(Me, DefaultValueKey)
    End Select
    MyBase.OnKeyDown(e)
  End Sub

End Class
