Public Module ControlHandling

#Region "Adding columns and subitems to ListViews"

  ''' <summary>
  ''' Name is set as well as Text so the column can be looked up by key in Columns.
  ''' </summary>
  Public Sub AddListViewColumn(lvw As ListView, ByVal ColumnName As String, Width As Integer)
    Dim ch As ColumnHeader = New ColumnHeader With {
      .Text = ColumnName,
      .Name = ColumnName,
      .Width = Width
    }
    lvw.Columns.Add(ch)
  End Sub

  Public Sub AddListViewColumn(lvw As ListView, ByVal ColumnName As String)
    Dim ch As ColumnHeader = New ColumnHeader With {
      .Text = ColumnName,
      .Name = ColumnName
    }
    lvw.Columns.Add(ch)
  End Sub

  ''' <summary>
  ''' Adds a row. AddListViewSubItem appends to the last row, so call this first for each row.
  ''' </summary>
  Public Sub AddListViewItem(lvw As ListView, ByVal ItemText As String, Optional TagValue As String = "")
    Dim lvwItem As New ListViewItem With {
      .Text = ItemText,
      .UseItemStyleForSubItems = False
    }   ' Column 0 item is slightly different from the rest
    lvw.Items.Add(lvwItem)
    ' The last item is the one just added.
    lvw.Items(lvw.Items.Count - 1).Tag = TagValue
  End Sub

  ''' <summary>
  ''' Subitem colors show only because AddListViewItem sets UseItemStyleForSubItems to False.
  ''' </summary>
  Public Sub AddListViewSubItem(lvw As ListView, ByVal SubItemText As String, Optional TagValue As String = "",
                                Optional GrayedOut As Boolean = False, Optional Alert As Boolean = False)
    Dim lvsi As New ListViewItem.ListViewSubItem With {
      .Text = SubItemText,
      .Tag = TagValue
    }

    If GrayedOut Then lvsi.BackColor = GrayedOutColor
    If Alert Then lvsi.ForeColor = AlertColor
    ' Always targets the last row, and throws if the list has no rows.
    With lvw.Items(lvw.Items.Count - 1)
      .SubItems.Add(lvsi)
    End With
  End Sub

  ''' <summary>
  ''' Compares exact, case-sensitive text in the given column, and selects only the first match.
  ''' Earlier selections stay selected. A SearchColumn past a row's subitems raises an error that is
  ''' shown in a message box.
  ''' </summary>
  Public Sub SelectListViewItem(lvw As ListView, ByVal SearchText As String, SearchColumn As Integer)
    ' If the SearchText is found, shift the selection to that item
    ' and ensure it's visible.  Otherwise, nothing happens.

    Try
      With lvw
        For index As Integer = 0 To .Items.Count - 1
          If .Items(index).SubItems(SearchColumn).Text.Equals(SearchText) Then
            .Items(index).Selected = True
            ' With HideSelection off, the highlight stays visible when the list does not have
            ' focus.
            .HideSelection = False
            .EnsureVisible(index)
            Exit For
          End If
        Next
      End With
    Catch excpt As Exception
      MsgBox("Error encountered while executing SelectListViewItem(" & lvw.Name & ", " & SearchText & ", " & SearchColumn.ToString &
               "):" & vbNewLine & vbNewLine & excpt.Message)
    End Try
  End Sub

  ' Repaint code from:
  ' 1. https://stackoverflow.com/questions/36704670/repaint-a-row-on-listview
  ' 2. https://stackoverflow.com/questions/306333/how-should-i-force-a-ui-refresh-on-a-control

  Public Sub RePaintListViewItem(itm As ListViewItem)
    With itm
      .Text = .Text
      .BackColor = .BackColor
    End With
  End Sub

#End Region


#Region "Working with other kinds of controls"

  ''' <summary>
  ''' The label name is "lbl" plus the control name from its fourth character onward, so txtCity
  ''' gives lblCity. Names shorter than four characters give just "lbl".
  ''' </summary>
  Public Function GetLabelName(ctl As Control) As String
    ' The label name is determined by the name of the control.  Most
    ' developers name their labels by replacing the Control's prefix
    ' with "lbl".  So for this procedure to work, the control name must
    ' follow this naming standard - the only exception is that text
    ' boxes may be named with any of three standard prefixes - txt, mtb, rtf.

    Dim LabelName As String = ""
    Try
      LabelName = "lbl" & Mid(ctl.Name, 4)
    Catch excpt As Exception
      ' Intentionally blank
    End Try
    Return LabelName
  End Function

  ''' <summary>
  ''' Drops the label text's last character, so "City:" gives "City". Any failure, such as no
  ''' matching label or no parent, shows the error and returns the placeholder.
  ''' </summary>
  Public Function GetDisplayName(ctl As Control) As String
    '  Returns the display name for the supplied control. If there is no Control with a text
    '  field name corresponding to the Control name, this function will return
    '  "[unknown display name]".

    Try
      Dim LabelName As String = GetLabelName(ctl)
      Return Left(ctl.Parent.Controls(LabelName).Text,
                 ctl.Parent.Controls(LabelName).Text.Length - 1)
    Catch excpt As SystemException
      DisplayException(excpt, "Utility.GetDisplayName")
      Return "[unknown display name]"
    End Try
  End Function

  ''' <summary>
  ''' Selects the entry whose ItemValue equals the field. Null, non-integer or unmatched values
  ''' leave the current selection unchanged. Every item must be a ComboListBoxItem or the cast
  ''' throws.
  ''' </summary>
  Public Sub SetComboListBox(ctl As Control, DRow As DataRow, ByVal FieldName As String)
    ' Find the ComboListBoxItem based on the ItemValue column's value

    If IsDBNull(DRow(FieldName)) Then Exit Sub
    Dim Item As ComboListBoxItem
    Dim Index As Integer

    ' Required variables for type conversion
    Dim ItemValue As Integer

    ' Parsing the ToString result accepts integer columns and numeric text alike.
    If Not Integer.TryParse(DRow(FieldName).ToString, ItemValue) Then
      Exit Sub
    End If

    If TypeOf ctl Is ComboBox Then
      Dim cbo As ComboBox = CType(ctl, ComboBox)
      For Index = 0 To cbo.Items.Count - 1
        Item = CType(cbo.Items.Item(Index), ComboListBoxItem)
        If Item.ItemValue = ItemValue Then
          cbo.SelectedIndex = Index
          Exit For
        End If
      Next
    ElseIf TypeOf ctl Is ListBox Then
      Dim lbx As ListBox = CType(ctl, ListBox)
      For Index = 0 To lbx.Items.Count - 1
        Item = CType(lbx.Items.Item(Index), ComboListBoxItem)
        If Item.ItemValue = ItemValue Then
          lbx.SelectedIndex = Index
          Exit For
        End If
      Next
    End If
  End Sub

  ''' <summary>
  ''' No match leaves the selection as it was.
  ''' </summary>
  Public Sub SetComboListBox(ctl As Control, ItemValue As Integer)

    Dim Index As Integer
    Dim Item As ComboListBoxItem

    If TypeOf ctl Is ComboBox Then
      Dim cbo As ComboBox = CType(ctl, ComboBox)
      For Index = 0 To cbo.Items.Count - 1
        Item = CType(cbo.Items.Item(Index), ComboListBoxItem)
        If Item.ItemValue = ItemValue Then
          cbo.SelectedIndex = Index
          Exit For
        End If
      Next
    ElseIf TypeOf ctl Is ListBox Then
      Dim lbx As ListBox = CType(ctl, ListBox)
      For Index = 0 To lbx.Items.Count - 1
        Item = CType(lbx.Items.Item(Index), ComboListBoxItem)
        If Item.ItemValue = ItemValue Then
          lbx.SelectedIndex = Index
          Exit For
        End If
      Next
    End If
  End Sub

  ''' <summary>
  ''' Matches DisplayValue exactly and case-sensitively. When texts repeat, the first match wins.
  ''' </summary>
  Public Sub SetComboListBox(ctl As Control, ItemText As String)

    Dim Index As Integer
    Dim Item As ComboListBoxItem

    If TypeOf ctl Is ComboBox Then
      Dim cbo As ComboBox = CType(ctl, ComboBox)
      For Index = 0 To cbo.Items.Count - 1
        Item = CType(cbo.Items.Item(Index), ComboListBoxItem)
        If Item.DisplayValue = ItemText Then
          cbo.SelectedIndex = Index
          Exit For
        End If
      Next
    ElseIf TypeOf ctl Is ListBox Then
      Dim lbx As ListBox = CType(ctl, ListBox)
      For Index = 0 To lbx.Items.Count - 1
        Item = CType(lbx.Items.Item(Index), ComboListBoxItem)
        If Item.DisplayValue = ItemText Then
          lbx.SelectedIndex = Index
          Exit For
        End If
      Next
    End If
  End Sub

  ''' <summary>
  ''' Controls that are neither a ComboBox nor a ListBox are ignored.
  ''' </summary>
  Public Sub ResetComboListBox(ctl As Control)
    ' Resets the provided ComboListBox to no selection

    If TypeOf ctl Is ComboBox Then
      Dim cbo As ComboBox = CType(ctl, ComboBox)
      cbo.SelectedIndex = NoSelection
    ElseIf TypeOf ctl Is ListBox Then
      Dim lbx As ListBox = CType(ctl, ListBox)
      lbx.SelectedIndex = NoSelection
    End If
  End Sub
  ''' <summary>
  ''' No selection is stored as DBNull, not zero, so the column must allow nulls.
  ''' </summary>
  Public Sub SaveComboListBox(ctl As Control, DRow As DataRow, ByVal FieldName As String)
    ' Store the ComboListBox current item's value in the provided DataRow

    Dim itm As ComboListBoxItem

    If TypeOf ctl Is ComboBox Then
      Dim cbo As ComboBox = CType(ctl, ComboBox)
      If cbo.SelectedIndex = NoSelection Then
        DRow(FieldName) = DBNull.Value
      Else
        itm = CType(cbo.SelectedItem, ComboListBoxItem)
        DRow(FieldName) = itm.ItemValue
      End If
    ElseIf TypeOf ctl Is ListBox Then
      Dim lbx As ListBox = CType(ctl, ListBox)
      If lbx.SelectedIndex = NoSelection Then
        DRow(FieldName) = DBNull.Value
      Else
        itm = CType(lbx.SelectedItem, ComboListBoxItem)
        DRow(FieldName) = itm.ItemValue
      End If
    End If
  End Sub

  ''' <summary>
  ''' No selection also returns zero, so an item whose ItemValue is 0 cannot be told apart from no
  ''' selection.
  ''' </summary>
  Public Function GetComboListBoxItemValue(ctl As Control) As Integer

    ' Returns the current value of the provided ComboListBox, or zero if no item is selected.

    Dim itm As ComboListBoxItem

    If TypeOf ctl Is ComboBox Then
      Dim cbo As ComboBox = CType(ctl, ComboBox)
      If cbo.SelectedIndex = NoSelection Then
        Return 0
      Else
        itm = CType(cbo.SelectedItem, ComboListBoxItem)
        Return itm.ItemValue
      End If
    ElseIf TypeOf ctl Is ListBox Then
      Dim lbx As ListBox = CType(ctl, ListBox)
      If lbx.SelectedIndex = NoSelection Then
        Return 0
      Else
        itm = CType(lbx.SelectedItem, ComboListBoxItem)
        Return itm.ItemValue
      End If
    End If

    Return 0

  End Function

  ''' <summary>
  ''' Returns the control's Text, which for a selected ComboListBoxItem comes from its ToString.
  ''' </summary>
  Public Function GetComboListBoxItemText(ctl As Control) As String

    ' Returns the current text of the provided ComboListBox, or a null string if 
    ' no item is selected.

    If TypeOf ctl Is ComboBox Then
      Dim cbo As ComboBox = CType(ctl, ComboBox)
      If cbo.SelectedIndex = NoSelection Then
        Return EmptyString
      Else
        Return cbo.Text
      End If

    ElseIf TypeOf ctl Is ListBox Then
      Dim lbx As ListBox = CType(ctl, ListBox)
      If lbx.SelectedIndex = NoSelection Then
        Return EmptyString
      Else
        Return lbx.Text
      End If
    End If

    Return EmptyString

  End Function

  ''' <summary>
  ''' Message accumulates across calls, so one string can collect every failure on a form.
  ''' </summary>
  Public Sub CheckRequiredComboListBox(ctl As Control, DisplayName As String, ByRef Message As String)
    If TypeOf ctl Is ComboBox Then
      Dim cbo As ComboBox = CType(ctl, ComboBox)
      If cbo.SelectedIndex = NoSelection Then
        AddText(Message, DisplayName & " is required.")
        cbo.BackColor = WarningBackColor
      Else
        cbo.BackColor = NormalBackColor
      End If

    ElseIf TypeOf ctl Is ListBox Then
      Dim lbx As ListBox = CType(ctl, ListBox)
      If lbx.SelectedIndex = NoSelection Then
        AddText(Message, DisplayName & " is required.")
        lbx.BackColor = WarningBackColor
      Else
        lbx.BackColor = NormalBackColor
      End If
    End If
  End Sub

  ''' <summary>
  ''' DBNull shows as an empty box. Other values use ToString, so dates and numbers appear in the
  ''' current culture's format.
  ''' </summary>
  Public Sub SetTextBox(txt As TextBox, DRow As DataRow, ByVal FieldName As String)
    ' Load the data row field into the provided textbox

    If IsDBNull(DRow(FieldName)) Then
      txt.Text = ""
    Else
      txt.Text = DRow(FieldName).ToString
    End If
  End Sub

  Public Sub SetTextBox(txt As TextBox, ByVal Text As String)
    ' Sets the TextBox value

    If IsDBNull(Text) Then
      txt.Text = ""
    Else
      txt.Text = Text
    End If
  End Sub

  ''' <summary>
  ''' A null or unparseable value leaves the picker blank and its Value unchanged, and
  ''' SaveDateTimePicker then stores DBNull.
  ''' </summary>
  Public Sub SetDateTimePicker(dtp As DateTimePicker, DRow As DataRow, ByVal FieldName As String)
    ' Assign the provided DateTimePicker with the contents of the
    ' provided Data Row, setting any empty field to a null value
    ' and displaying it accordingly.

    ' Set the format to hide the contents.
    dtp.CustomFormat = DateHideFormat

    ' If there's anything in the DateTimePicker, try to set the value

    If Not IsDBNull(DRow(FieldName)) Then
      Dim SelectedDate As Date
      If Date.TryParse(DRow(FieldName).ToString, SelectedDate) Then
        dtp.CustomFormat = DateShowFormat
        ' Only the date part is kept and the time is dropped.
        dtp.Value = SelectedDate.Date
      Else
        dtp.CustomFormat = DateHideFormat      ' Unrecognizable value - hide it.
      End If
    End If

  End Sub

  ''' <summary>
  ''' DateValue must not be Nothing, since ToString is called on it. DBNull gives an empty string,
  ''' which fails to parse and hides the date.
  ''' </summary>
  Public Sub SetDateTimePicker(dtp As DateTimePicker, ByVal DateValue As Object)
    ' Try to set the DateTimePicker with the value passed
    ' back by the called routine.

    Dim StoredDate As Date

    If Date.TryParse(DateValue.ToString, StoredDate) Then
      dtp.CustomFormat = DateShowFormat
      dtp.Value = StoredDate.Date
    Else
      dtp.CustomFormat = DateHideFormat      ' Unrecognizable value - hide it.
    End If
  End Sub

  ''' <summary>
  ''' Starts unchecked so that a null or unparseable field leaves the box clear.
  ''' </summary>
  Public Sub SetCheckBox(chk As CheckBox, DRow As DataRow, ByVal FieldName As String)

    ' Assign the provided CheckBox with the contents of the
    ' provided Data Row

    chk.Checked = False
    If Not IsDBNull(DRow(FieldName)) Then
      Dim Selected As Boolean
      If Boolean.TryParse(DRow(FieldName), Selected) Then
        chk.Checked = Selected
      End If
    End If

  End Sub

  Public Sub SetCheckBox(chk As CheckBox, Checked As Boolean)

    ' Assign the provided CheckBox with the provided checked value

    If IsDBNull(Checked) Then
      chk.Checked = False
    Else
      chk.Checked = Checked
    End If

  End Sub
  ''' <summary>
  ''' A blank picker counts as no date. Limits accept anything Date.TryParse reads, and the default
  ''' empty string disables a limit. Limits are inclusive and compared against the picker's date
  ''' without time. On failure the label, not the picker, turns pink.
  ''' </summary>
  Public Sub CheckDTPDate(ByRef dtp As DateTimePicker, ByVal DisplayName As String, ByRef Message As String,
                          lblDateLabel As Label,
                          Optional EarliestDate As Object = "", Optional LatestDate As Object = "",
                          Optional IsRequired As Boolean = False)
    ' Verifies that the DTP has a valid date, based on supplied parameters:
    '   If no date entered and IsRequired = True, display a message
    '   If EarliestDate is supplied, the DTP date may not be earlier.
    '   If LatestDate is supplied, the DTP date may not be later.

    Dim CurrentMessage As String = Message

    If dtp.CustomFormat = DateHideFormat Then
      ' Form is hiding the date, check IsRequired for validity.
      If IsRequired Then
        AddText(Message, DisplayName & " is required.")
      End If

    Else

      ' Form is NOT hiding the date

      Dim TestDate As Date
      If Date.TryParse(EarliestDate.ToString, TestDate) Then
        If dtp.Value.Date < TestDate Then
          AddText(Message, DisplayName & " may not be earlier than" & TestDate.ToString(DateShowFormat) & ".")
        End If
      End If

      If Date.TryParse(LatestDate.ToString, TestDate) Then
        If dtp.Value.Date > TestDate Then
          AddText(Message, DisplayName & " may not be later than" & TestDate.ToString(DateShowFormat) & ".")
        End If
      End If

    End If

    ' An unchanged Message means no check here added text.
    If Message = CurrentMessage Then
      lblDateLabel.BackColor = ControlBackColor
    Else
      lblDateLabel.BackColor = WarningBackColor
    End If

  End Sub

  ' This routine ensures that a ComboBox object has a user-selected value.

  Public Sub CheckRequiredComboBox(ByRef cbo As ComboBox, ByVal DisplayName As String, ByRef Message As String)
    ' A negative index means nothing was chosen. Text typed into an editable box does not count.
    If cbo.SelectedIndex < 0 Then
      AddText(Message, "You must select a value for " & DisplayName & ".")
      cbo.BackColor = WarningBackColor
    Else
      cbo.BackColor = NormalBackColor
    End If
  End Sub

  ''' <summary>
  ''' Lengths are measured after trimming, so "  ab  " counts as 2. Blank text fails only when
  ''' IsRequired. On success the box gets the blue locked color if IsBlueLocked is set, otherwise
  ''' the normal color.
  ''' </summary>
  Public Sub CheckTextBox(txt As TextBox, ByVal DisplayName As String, ByRef Message As String,
                          Optional ByVal MaxLength As Integer = MaxTextBoxLength,
                          Optional IsRequired As Boolean = False, Optional IsBlueLocked As Boolean = False)
    ' Verifies that the text in a TextBox is valid length, and IsRequired has been satisfied.
    ' Note that a TextBox is considered valid if (MaxLength = 0) is supplied, i.e., there is no maximum length.

    Dim CurrentMessage As String = Message
    Dim InputText As String = txt.Text.Trim      ' Don't penalize for leading/trailing spaces
    Dim Length As Integer = InputText.Length
    Dim IsTextBad As Boolean = (Length = 0)      ' Start by assuming that zero-length string is a valid entry

    If IsTextBad Then
      If IsRequired Then
        ' Message if we've encountered a zero-length string for a required text box.
        AddText(Message, DisplayName & " is required.")
      End If
    Else
      ' Zero-length, but not required, text is assumed valid.

      ' If supplied string is longer than required maximum, complain; a MaxLength of 0 sets none
      IsTextBad = (MaxLength > 0 And Length > MaxLength)
      If IsTextBad Then
        AddText(Message, DisplayName & " may not exceed " & MaxLength.ToString & " characters.")
      End If
    End If

    ' Set the color of the textbox according to required field status and validity.
    txt.BackColor = If(Message = CurrentMessage, If(IsBlueLocked, BlueLockedBackColor, NormalBackColor), WarningBackColor)

  End Sub

  ''' <summary>
  ''' Whitespace-only text counts as empty when trimming. Empty text is stored as DBNull only when
  ''' SaveEmptyStringAsNull is set; otherwise an empty string is stored.
  ''' </summary>
  Public Sub SaveTextBox(txt As TextBox, DRow As DataRow, ByVal FieldName As String,
                         Optional SaveEmptyStringAsNull As Boolean = False,
                         Optional TrimLeadingTrailingSpaces As Boolean = True)
    ' Stores the contents (NOT the display format) of the provided textbox
    ' in the requested DataTable Row, considering the SaveEmptyStringAsNull value
    ' and TrimLeadingTralingSpaces to determine the Text property to save.

    Dim TextToSave As String = CType(IIf(TrimLeadingTrailingSpaces, txt.Text.Trim, txt.Text), String)
    If TextToSave.Length = 0 Then
      DRow(FieldName) = IIf(SaveEmptyStringAsNull, DBNull.Value, TextToSave)
    Else
      DRow(FieldName) = TextToSave
    End If
  End Sub

  ''' <summary>
  ''' A blank picker saves DBNull. Otherwise the date is saved with its time at midnight.
  ''' </summary>
  Public Sub SaveDateTimePicker(dtp As DateTimePicker, DRow As DataRow, ByVal FieldName As String)
    ' Stores the contents (NOT the display format) of the provided DateTimePicker
    ' in the requested DataTable Row.

    DRow(FieldName) = IIf(dtp.CustomFormat = DateHideFormat, DBNull.Value,
                        dtp.Value.Date)
  End Sub

  ''' <summary>
  ''' Never stores DBNull; an unchecked box saves False.
  ''' </summary>
  Public Sub SaveCheckBox(chk As CheckBox, DRow As DataRow, ByVal FieldName As String)
    ' Stores the contents (NOT the display format) of the provided CheckBox
    ' in the requested DataRow.

    DRow(FieldName) = chk.Checked
  End Sub

#End Region

End Module
