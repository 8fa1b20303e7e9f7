' Edits one FieldList row, picked by KeyValue before the form loads. Load reads the row, fills the
' text and check boxes, and shows either a lookup combo box or a text box for the default value,
' depending on the field type. Save first runs DataOK, which trims and checks the display name and
' default value against the field type, colours the label of any failing group and shows every
' collected message. When the checks pass, the display name, visibility, required flag and default
' value are written in one transaction and the form closes; Cancel asks before discarding when
' HasChanged reports edits.
Option Explicit On

Imports System.Data.OleDb

Public Class frmCustomizeEdit
    ''' <summary>
    ''' FieldListID of the row to edit; it must be set before the form is shown, because Load builds
    ''' its query from it.
    ''' </summary>
    Public Property KeyValue As Integer

    Public Property NewDefaultValue As Integer = -1

    ''' <summary>
    ''' Copied from the loaded row and used in the WHERE clause of every UPDATE on Save.
    ''' </summary>
    Private FieldListID As Integer

    ''' <summary>
    ''' Loaded field type; it chooses which default-value control Load shows, how DataOK validates
    ''' the default, and how Save writes DefaultValue.
    ''' </summary>
    Private FieldTypeId As Integer

    Private Sub frmCustomizeEdit_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Load field settings

        Dim sqlCmd As String = "SELECT * FROM FieldList" &
                " WHERE FieldListID = " & Me.KeyValue.ToString
        Dim dr As DataRow
        Dim da As OleDbDataAdapter
        Dim dt As New DataTable
        Dim DefaultValueKey As Integer

        Try
            da = New OleDbDataAdapter(sqlCmd, cn)
            da.Fill(dt)

            ' With no matching row the controls stay empty, but cleanup and SaveValues still run.
            If dt.Rows.Count = 0 Then
                MsgBox("Field settings not found.")
            Else
                dr = dt.Rows(0)
                Me.Text = "Customize " & dr("DisplayName") & " settings."

                Me.FieldListID = CInt(dr("FieldListID"))
                SetTextBox(txtFieldListID, CStr(Me.FieldListID))
                ' Shown as the ID followed by the table name in parentheses, so an ID of 3 reads
                ' as 3 followed by its name.
                SetTextBox(txtTableListID, CStr(dr("TableListID") &
                    " (" & GetTableName(CInt(dr("TableListID")), Nothing) & ")"))
                SetTextBox(txtFieldName, dr, "FieldName")
                SetTextBox(txtDisplayName, dr, "DisplayName")

                Dim FieldName As String = CStr(dr("FieldName"))
                'Allow editing of display names only for fields whose names begin with "UserDefined" or "UserList"
                Me.LockTextBox(txtDisplayName, Not (FieldName Like "UserDefined*" Or FieldName Like "UserList*"))

                Me.FieldTypeId = CInt(dr("FieldTypeID"))
                SetTextBox(txtFieldTypeID, CStr(FieldTypeId) & " (" & GetTextValue("FieldType", "FieldTypeName", CStr(FieldTypeId), Nothing) & ")")

                SetTextBox(txtFieldPosition, dr, "FieldPosition")
                SetCheckBox(chkIsVisible, dr, "IsVisible")
                SetCheckBox(chkIsRequired, dr, "IsRequired")
                SetTextBox(txtMaximumTextLength, dr, "MaximumTextLength")

                'A combo box field takes its default value from a lookup list, other types from a text box
                Dim DefaultValueLeft As Integer = txtMaximumTextLength.Left
                Dim DefaultValueWidth As Integer = txtMaximumTextLength.Width

                ' Whichever control is used takes the left edge and width of the maximum length
                ' box, so both possible default controls line up with it.
                If FieldTypeId = FieldTypeEnum.ComboBox Then
                    Me.txtDefaultValue.Visible = False
                    With Me.cboDefaultValue
                        .Left = DefaultValueLeft
                        .Width = DefaultValueWidth
                        ' The lookup table comes from the field name, and its key and text columns
                        ' are formed by appending ID and Name, so a table X gives XID and XName.
                        .TableName = GetLookupTableName(txtFieldName.Text)
                        ' YardLocation gets an empty filter, while every other lookup table passes
                        ' IsActive as its where clause.
                        Select Case .TableName
                            Case "YardLocation"
                                .WhereClause = ""
                            Case Else
                                .WhereClause = " IsActive"
                        End Select
                        .Populate(.TableName, .TableName & "ID", .TableName & "Name", .WhereClause, True, False)
                    End With
                    ' A blank or non-integer default leaves the list unselected.
                    If Integer.TryParse(dr("DefaultValue").ToString, DefaultValueKey) Then
                        SetComboListBox(cboDefaultValue, DefaultValueKey)
                    End If
                Else
                    Me.cboDefaultValue.Visible = False
                    With Me.txtDefaultValue
                        .Left = DefaultValueLeft
                        .Width = DefaultValueWidth
                        SetTextBox(txtDefaultValue, dr, "DefaultValue")
                    End With
                End If

                SetTextBox(txtMinimumValue, dr, "MinimumValue")
                SetTextBox(txtMaximumValue, dr, "MaximumValue")
            End If
            dr = Nothing

            dt.Dispose()
            dt = Nothing
            da.Dispose()
            da = Nothing

            ' Called last, after every control holds its loaded value.
            SaveValues(Me)
        Catch ex As Exception
            DisplayException(ex)
        End Try
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        'Save changes
        Dim cm As New OleDbCommand
        Dim tr As OleDbTransaction = Nothing
        Dim sqlCmd As String

        Try
            ' A failed check leaves the form open with no transaction started.
            If Me.DataOK Then
                sqlCmd = "UPDATE FieldList SET "
                Dim WhereClause As String = " WHERE FieldListID = " & FieldListID.ToString

                'Begin database transaction
                tr = cn.BeginTransaction(IsolationLevel.Unspecified)
                cm.Connection = cn
                cm.Transaction = tr
                cm.CommandType = CommandType.Text

                'Save changes
                cm.CommandText = sqlCmd & "DisplayName = ?" & WhereClause
                ' OleDb parameters are positional, so the name is only a label; clearing
                ' afterwards keeps it from being bound to the next statement.
                cm.Parameters.AddWithValue("@DisplayName", txtDisplayName.Text)
                cm.ExecuteNonQuery()
                cm.Parameters.Clear()
                ' Check box states go in as literals because CStr of a Boolean gives True or
                ' False, as in IsVisible = True.
                cm.CommandText = sqlCmd & "IsVisible = " & CStr(chkIsVisible.Checked) & WhereClause
                cm.ExecuteNonQuery()
                cm.CommandText = sqlCmd & "IsRequired = " & CStr(chkIsRequired.Checked) & WhereClause
                cm.ExecuteNonQuery()
                If Me.FieldTypeId = FieldTypeEnum.ComboBox Then
                    ' With nothing chosen, the default is stored as an empty string rather than a
                    ' key.
                    If cboDefaultValue.SelectedIndex > NoSelection Then
                        cm.CommandText = sqlCmd & "DefaultValue = ?" & WhereClause
                        ' The selected item's key is stored as text, which Load later reads back
                        ' with Integer.TryParse.
                        cm.Parameters.AddWithValue("@DefaultValue", CStr(GetComboListBoxItemValue(cboDefaultValue)))
                    Else
                        cm.CommandText = sqlCmd & "DefaultValue = ''" & WhereClause
                    End If
                Else
                    cm.CommandText = sqlCmd & "DefaultValue = ?" & WhereClause
                    cm.Parameters.AddWithValue("@DefaultValue", txtDefaultValue.Text)
                End If
                ' One execution serves all three branches; any parameter added in a branch is
                ' bound here.
                cm.ExecuteNonQuery()

                tr.Commit()
                tr.Dispose()

                ' Close runs only after Commit, so the form stays open whenever saving fails.
                Me.Close()
            End If
        Catch ex As Exception
            ' The inner Try absorbs any rollback error, so the original exception is the one
            ' displayed.
            Try
                tr.Rollback()
                tr.Dispose()
            Catch ex2 As Exception
            End Try
            DisplayException(ex)
        End Try
        ' The command is disposed on every path, whether the save committed or failed.
        tr = Nothing
        cm.Dispose()
        cm = Nothing
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        If HasChanged(Me, True, True) Then
            ' ConfirmStyle makes Cancel the default, so pressing Enter keeps the edits.
            If MsgBox("Values have changed - OK to discard changes?", ConfirmStyle, "Warning: unsaved changes") <> MsgBoxResult.Ok Then
                Exit Sub
            End If
        End If

        Me.Close()
    End Sub

    ''' <summary>
    ''' Matching is case-insensitive after trimming, so " yes " gives True, and any unrecognised
    ''' input, such as "0", gives the text NULL instead of raising an error.
    ''' </summary>
    Private Function GetBooleanValue(ByVal BooleanString As String) As String
        'Verifies BooleanString is valid and returns it
        Select Case BooleanString.Trim.ToUpper
            Case "TRUE", "YES"
                Return "True"
            Case "FALSE", "NO"
                Return "False"
            Case Else
                Return "NULL"
        End Select
    End Function

    ''' <summary>
    ''' Every error is gathered into one string before reporting, so all problems show at once.
    ''' TestString holds the string as it stood before each group, and comparing against it tells
    ''' whether that group added a message and its label should be coloured.
    ''' </summary>
    Private Function DataOK() As Boolean
        'Verify data is valid
        Dim ErrorString As String = ""
        Dim TestString As String = ErrorString
        Dim TestDate As Date
        Dim TestCurrency As Decimal
        Dim TestInteger As Integer
        Dim TestDouble As Double
        Dim TestSingle As Single

        ' The trimmed text is written back into the box, so Save stores the trimmed display name.
        txtDisplayName.Text = Me.txtDisplayName.Text.Trim
        With txtDisplayName.Text
            Select Case .Length
                ' The length is taken after trimming, so input made only of spaces counts as 0 and
                ' fails.
                Case Is < 1, Is > MaxTextBoxLength
                    AddText(ErrorString, "Display Name must be between 1 and " & MaxTextBoxLength.ToString & " characters.")
            End Select
            If .IndexOf("'") > NotFound Then
                AddText(ErrorString, "Display Name may not contain an apostrophe.")
            End If
        End With
        Me.lblDisplayName.BackColor = If(ErrorString = TestString, SystemColors.Control, WarningBackColor)

        TestString = ErrorString
        ' Single- and multi-line text fields keep leading and trailing spaces, and those spaces
        ' count toward the length limit below.
        If Me.FieldTypeId <> FieldTypeEnum.TextMultiLine And Me.FieldTypeId <> FieldTypeEnum.TextSingleLine Then
            Me.txtDefaultValue.Text = Me.txtDefaultValue.Text.Trim
        End If
        If Me.txtDefaultValue.Text.IndexOf("'") > NotFound Then
            AddText(ErrorString, "Default Value may not contain an apostrophe.")
        End If
        With txtDefaultValue.Text
            Select Case Me.FieldTypeId
                ' System, combo box and list box fields are checked only for apostrophes.
                Case FieldTypeEnum.SysID To FieldTypeEnum.SysDate
                Case FieldTypeEnum.DatePicker
                    'Date field type
                    If .Trim.Length > 0 And Not Date.TryParse(txtDefaultValue.Text, TestDate) Then
                        AddText(ErrorString, txtDisplayName.Text &
                            " default value must be a valid date or left blank or left blank.")
                    End If
                Case FieldTypeEnum.ComboBox
                Case FieldTypeEnum.ListBox
                Case FieldTypeEnum.CheckBox
                    'Yes/No field type
                    If txtDefaultValue.Text.Trim().Length > 0 Then
                        ' No Trim is needed here because Yes/No fields were already trimmed above.
                        Select Case txtDefaultValue.Text.ToUpper
                            Case "TRUE", "FALSE", "YES", "NO" ' OK
                            Case Else
                                AddText(ErrorString, txtDisplayName.Text &
                                    " default value must be 'True', 'False', 'Yes', or 'No', or left blank.")
                        End Select
                    End If
                Case Else
                    ' The remaining types are text-box types, including the numeric ones, and the
                    ' length limit applies to all of them first.
                    Dim DefaultValue As String = txtDefaultValue.Text
                    Dim MaxLen As Integer = DefaultValue.Length
                    ' Blank or all-space values skip the parse checks below but still count toward
                    ' the length limit.
                    Dim HasValue As Boolean = DefaultValue.Trim.Length > 0

                    ' A value of MaximumDefaultValueLength characters passes and one more fails.
                    If MaxLen > MaximumDefaultValueLength Then
                        AddText(ErrorString, txtDisplayName.Text &
                            " default value must not exceed " &
                            MaximumDefaultValueLength.ToString & " characters.")
                    End If

                    Select Case Me.FieldTypeId
                        Case FieldTypeEnum.TextCurrency
                            'Currency field type
                            If HasValue And Not Decimal.TryParse(DefaultValue.Replace(CurrencySymbol, ""), TestCurrency) Then
                                AddText(ErrorString, txtDisplayName.Text &
                                    " default value must be a valid currency amount.")
                            End If
                        Case FieldTypeEnum.TextDate
                            'Date field type
                            If HasValue And Not Date.TryParse(DefaultValue, TestDate) Then
                                AddText(ErrorString, txtDisplayName.Text &
                                    " default value must be a valid date.")
                            End If
                        Case FieldTypeEnum.TextDouble
                            'Double field type
                            If HasValue And Not Double.TryParse(DefaultValue, TestDouble) Then
                                AddText(ErrorString, txtDisplayName.Text &
                                    " default value must be between " & Double.MinValue.ToString & " and " & Double.MaxValue.ToString & ".")
                            End If
                        Case FieldTypeEnum.TextInt
                            'Integer field type
                            If HasValue And Not Integer.TryParse(DefaultValue, TestInteger) Then
                                AddText(ErrorString, txtDisplayName.Text &
                                    " default value must be between " & Integer.MinValue.ToString & " and " & Integer.MaxValue.ToString & ".")
                            End If
                        Case FieldTypeEnum.TextSingle
                            'Single field type
                            If HasValue And Not Single.TryParse(DefaultValue, TestSingle) Then
                                AddText(ErrorString, txtDisplayName.Text &
                                    " default value must be between " & Single.MinValue.ToString & " and " & Single.MaxValue.ToString & ".")
                            End If
                    End Select
            End Select
        End With

        Me.lblDefaultValue.BackColor = If(ErrorString = TestString, SystemColors.Control, WarningBackColor)

        ' Returning False keeps Save from opening a transaction.
        If ErrorString.Length = 0 Then
            Return True
        Else
            MsgBox(ErrorString)
            Return False
        End If

    End Function

    ''' <summary>
    ''' A locked box is disabled and given the control colour, and an unlocked one gets the normal
    ''' window colour, so the lock is visible as well as enforced.
    ''' </summary>
    Private Sub LockTextBox(ByVal txt As TextBox, ByVal IsLocked As Boolean)
        'Lock or unlock a textbox
        txt.BackColor = If(IsLocked, SysControlColor, SystemColors.Window)
        txt.Enabled = Not IsLocked
    End Sub


End Class
