' Option Compare Text makes the = comparisons, Select Case tests and Like patterns in this file
' case-insensitive, so for example "tablelist" still counts as the table list and "userlist2"
' still matches "UserList*".
Option Compare Text
Imports System.Data.OleDb
Public Class frmList
    Public Property TableName As String
    Public ReadOnly Property IsTableList As Boolean
    Public Property NewItemKey As Integer = -1
    Public ReadOnly Property TableDisplayName As String
    Public ReadOnly Property IsArticleTable As Boolean = False
    Public ReadOnly Property IsLoadFinished As Boolean = False
    Private Enum ShowEnum
        InTitleOrKeyWords = 1
        InTitle = 2
        InKeyWords = 3
    End Enum
    Private Sub frmList_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' TableName must be set before the form loads, because every derived flag and the whole
        ' query in PopulateList come from it; OpenForm sets it on the nested list form before
        ' calling ShowDialog.
        _IsTableList = Me.TableName = "TableList"
        _TableDisplayName = AppSpecific.AddDisplaySpaces(TableName)
        If IsTableList Then
            Me.Text = "List Maintenance"
        Else
            Select Case TableName
                Case "Article"
                    Me.Text = "Article + Book"
                    _IsArticleTable = True
                Case "SwitchList"
                    Me.Text = "Switch List + Consist"
                Case Else
                    ' The pattern matches any name that starts with UserList, such as "UserList3",
                    ' and the caption then comes from GetUserListName rather than from the table
                    ' name.
                    If TableName Like "UserList*" Then
                        Me.Text = AppSpecific.GetUserListName(TableName)
                    Else
                        Me.Text = TableDisplayName
                    End If
            End Select
            ' The suffix is added to whichever caption was chosen above, so "Article" ends up
            ' titled "Article + Book Records".
            Me.Text = $"{Text} Records"
        End If

        ' PopulateList runs while the search box is still empty, so the first query has no WHERE
        ' filter even for the Article table.
        PopulateList()
        SetSearchControls()

        _IsLoadFinished = True
    End Sub

    Private Sub lstMain_Click(sender As Object, e As EventArgs) Handles lstMain.Click

    End Sub

    Private Sub lstMain_DoubleClick(sender As Object, e As EventArgs) Handles lstMain.DoubleClick
        OpenForm(ConstantsAndEnums.FormModeEnum.Edit)
    End Sub
    Private Sub lstMain_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstMain.SelectedIndexChanged
        SetControls()
    End Sub
    Private Sub cmdEditSelectedItem_Click(sender As Object, e As EventArgs) Handles cmdEditSelectedItem.Click
        OpenForm(ConstantsAndEnums.FormModeEnum.Edit)
    End Sub
    Private Sub cmdAddNewItem_Click(sender As Object, e As EventArgs) Handles cmdAddNewItem.Click
        OpenForm(ConstantsAndEnums.FormModeEnum.Add)
    End Sub
    Private Sub cmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub
    Private Sub cboShowRecords_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboShowRecords.SelectedIndexChanged
        ' During load, SetSearchControls sets SelectedIndex to 0 after PopulateList has already run.
        ' This guard stops a second, redundant query.
        If IsLoadFinished Then PopulateList()
    End Sub
    ''' <summary>
    ''' Each keystroke runs a new query. PopulateList ends by focusing the list, so focus is moved
    ''' back to the text box to let typing continue.
    ''' </summary>
    Private Sub txtSearchTerm_TextChanged(sender As Object, e As EventArgs) Handles txtSearchTerm.TextChanged
        PopulateList()
        txtSearchTerm.Select()
    End Sub
    ''' <summary>
    ''' A nested list form is opened for the table list, and an edit form for any other table; both
    ''' are modal. Every path, including those that only show a message, ends with a refresh.
    ''' NewItemKey is reset to -1 first, so the refresh only selects a specific new key if something
    ''' sets NewItemKey while the dialog is open; otherwise it restores the previous selection.
    ''' </summary>
    Private Sub OpenForm(ByVal FormMode As ConstantsAndEnums.FormModeEnum)
        Dim objList As New frmList
        Dim objEdit As New frmEdit
        Dim objItem As New ComboListBoxItem

        NewItemKey = -1
        If IsTableList Then
            If FormMode = ConstantsAndEnums.FormModeEnum.Add Then
                MsgBox("You may not create any new lists.")
            Else
                If lstMain.SelectedItems.Count = 0 Then
                    MsgBox("You must select a list before editing it.")
                Else
                    With objList
                        objItem = lstMain.SelectedItem
                        ' The selected item's integer value is turned back into a table name, and
                        ' the same form is reopened to list that table's records.
                        .TableName = AppSpecific.GetTableName(objItem.ItemValue, Nothing)
                        .ShowDialog()
                        .Dispose()
                    End With
                End If
            End If
        Else
            Dim blnOpen As Boolean

            Select Case Me.TableName
                Case "Article", "Layout", "SwitchList"
                    ' Or evaluates both operands, so GetRecordCount runs even under a Standard
                    ' license. The limit applies to Edit as well as Add: with 49 records the form
                    ' opens, and with 50 the message is shown instead.
                    blnOpen = AppSpecific.IsStandardLicense Or AppSpecific.GetRecordCount(Me.TableName) < 50
                Case Else
                    blnOpen = True
            End Select

            If blnOpen Then
                If FormMode = ConstantsAndEnums.FormModeEnum.Edit And lstMain.SelectedItems.Count = 0 Then
                    MsgBox($"You must select a {TableDisplayName} record before editing it.")
                Else
                    With objEdit
                        .FormMode = FormMode
                        .TableName = Me.TableName
                        If FormMode = ConstantsAndEnums.FormModeEnum.Add Then
                            ' -1 marks a new record. For Edit the key comes from the selected list
                            ' item.
                            .KeyValue = -1
                        Else
                            .KeyValue = ControlHandling.GetComboListBoxItemValue(lstMain)
                        End If
                        ' Only Layout and SwitchList get the save-and-continue button, and the sub
                        ' panel follows that same setting, so the two always appear together.
                        .ShowSaveAndContinueButton = Me.TableName = "Layout" Or Me.TableName = "SwitchList"

                        .ShowDeleteButton = True
                        .ShowSubPanel = .ShowSaveAndContinueButton

                        .Caller = Me
                        Select Case Me.TableName
                            Case "Layout"
                                .SubListText = "Layout Visits"
                            Case "SwitchList"
                                .SubListText = "Switch List Items"
                            Case Else
                                .SubListText = ""
                        End Select
                        .ShowDialog()
                        .Dispose()
                    End With
                End If
            Else
                MsgBox($"Entering more than 50 {TableDisplayName} records requires an upgrade to a Standard license.  Please select 'License' on the main menu for more information.")
            End If
        End If
        PopulateList()

        objList = Nothing
        objEdit = Nothing
        objItem = Nothing
    End Sub
    Private Sub PopulateList()
        Dim strSQL As String = $"SELECT * FROM {TableName} "
        Dim strSearchTerm, strItemNameField, strKeyField As String
        Dim dataAdap As OleDbDataAdapter
        Dim dbTable As DataTable = New DataTable
        Dim lstParams As New List(Of String)

        Try
            Dim objRow As DataRow
            Dim intItem, intRecordCount, intListID As Integer
            Dim strItemName As String

            ' The selected key is captured before Items.Clear removes the selection, so it can be
            ' reselected after the reload.
            If lstMain.SelectedItems.Count > 0 Then
                intListID = ControlHandling.GetComboListBoxItemValue(lstMain)
            Else
                intListID = -1
            End If

            lstMain.Items.Clear()

            strSearchTerm = txtSearchTerm.Text.Trim

            ' Searching applies only to the Article table. The trimmed term is wrapped in %
            ' wildcards, so "rail" becomes "%rail%" and matches any value that contains it; a
            ' blank or all-space term adds no WHERE clause.
            If IsArticleTable And strSearchTerm.Length > 0 Then
                strSearchTerm = $"%{strSearchTerm}%"
                ' The combo's stored value is one of the ShowEnum numbers that SetSearchControls
                ' loaded, and it picks which columns the LIKE applies to.
                Select Case ControlHandling.GetComboListBoxItemValue(cboShowRecords)
                    Case ShowEnum.InTitleOrKeyWords
                        strSQL &= "WHERE (Title LIKE ?) OR (KeyWords LIKE ?) "
                        lstParams.Add(strSearchTerm)
                        lstParams.Add(strSearchTerm)
                    Case ShowEnum.InTitle
                        strSQL &= "WHERE Title LIKE ? "
                        lstParams.Add(strSearchTerm)
                    Case ShowEnum.InKeyWords
                        strSQL &= "WHERE KeyWords LIKE ? "
                        lstParams.Add(strSearchTerm)
                End Select

            End If
            If IsTableList Then
                ' The table list shows only rows whose TableTypeID is 2 or 3, sorted by their
                ' table name.
                strSQL &= "WHERE TableTypeID IN (2, 3) ORDER BY TableName"
            Else
                Select Case TableName
                    Case "Article"
                        strSQL &= "ORDER BY Title"
                    Case "Layout"
                        strSQL &= "ORDER BY OwnerName"
                    Case Else
                        ' By convention the display column is the table name plus "Name", so a
                        ' table "Car" sorts by CarName. The same column is read back as the item
                        ' text below.
                        strSQL &= $"ORDER BY {TableName}Name"
                End Select
            End If
            dataAdap = New OleDbDataAdapter(strSQL, AppSpecific.cn)
            For Each strParam As String In lstParams
                ' OLE DB binds parameters by position, not by name. lstParams must therefore hold
                ' one value per ? in the order they appear, which is why InTitleOrKeyWords adds the term
                ' twice.
                dataAdap.SelectCommand.Parameters.AddWithValue("?", strParam)
            Next
            dataAdap.Fill(dbTable)

            intRecordCount = dbTable.Rows.Count

            ' Zero rows shows red "0 records found", one row shows green "1 record found", and
            ' three rows show "3 records found".
            lblStatus.ForeColor = If(intRecordCount = 0, System.Drawing.Color.Red, System.Drawing.Color.Green)
            lblStatus.Text = $"{intRecordCount.ToString} record{If(intRecordCount = 1, "", "s")} found"

            ' The key column follows the convention table name plus "ID", so "Layout" reads
            ' LayoutID. Each key becomes the item's integer value through CInt, so a null key
            ' raises an exception and goes to the Catch block.
            strKeyField = $"{TableName}ID"
            If IsTableList Then
                strItemNameField = "TableName"
            Else
                Select Case TableName
                    Case "Article"
                        strItemNameField = "Title"
                    Case "Layout"
                        strItemNameField = "OwnerName"
                    Case Else
                        strItemNameField = If(IsTableList, "TableName", $"{TableName}Name")
                End Select
            End If

            For intItem = 0 To intRecordCount - 1
                objRow = dbTable.Rows(intItem)
                If IsTableList Then
                    ' In the table list, user lists show their user-facing names and other tables
                    ' get display spacing; in every other table, the column text is shown as it
                    ' is.
                    If objRow.Item(strItemNameField) Like "UserList*" Then
                        strItemName = AppSpecific.GetUserListName(CStr(objRow.Item(strItemNameField)))
                    Else
                        strItemName = AppSpecific.AddDisplaySpaces(CStr(objRow.Item(strItemNameField)))
                    End If
                Else
                    strItemName = CStr(objRow.Item(strItemNameField))
                End If
                lstMain.Items.Add(New ComboListBoxItem(strItemName, CInt(objRow.Item(strKeyField))))
            Next intItem
            objRow = Nothing

            dbTable.Dispose()
            dbTable = Nothing
            dataAdap.Dispose()
            dataAdap = Nothing

            ' A pending NewItemKey takes priority over the saved selection. With neither, nothing
            ' is selected. Scrolling TopIndex to the selection keeps the chosen row in view.
            If NewItemKey = -1 Then
                If intListID = -1 Then

                Else
                    ControlHandling.SetComboListBox(lstMain, intListID)
                    If lstMain.SelectedIndices.Count > 0 Then lstMain.TopIndex = lstMain.SelectedIndex
                End If
            Else
                ControlHandling.SetComboListBox(lstMain, NewItemKey)
                If lstMain.SelectedIndices.Count > 0 Then lstMain.TopIndex = lstMain.SelectedIndex
            End If
        Catch ex As Exception
            ' Any failure while building, filling or loading the list is reported here, and the
            ' list keeps whatever items were added before the failure.
            DisplayException(ex)
        Finally
            ' The Finally block runs after both success and failure, so the button states always
            ' match the list's current selection and focus returns to the list.
            SetControls()

            lstMain.Select()
        End Try
    End Sub
    Private Sub SetControls()
        ' Edit is enabled only when a row is selected. Add is disabled for the table list, which
        ' matches OpenForm's refusal to create new lists.
        cmdEditSelectedItem.Enabled = lstMain.SelectedItems.Count > 0
        cmdAddNewItem.Enabled = Not IsTableList
        cmdExit.Enabled = True
    End Sub
    Private Sub SetSearchControls()
        ' The search label, text box and mode combo appear only for the Article table, which is
        ' the only table PopulateList filters.
        lblSearchTerm.Visible = IsArticleTable
        lblIncludeRecords.Visible = IsArticleTable
        txtSearchTerm.Visible = IsArticleTable
        cboShowRecords.Visible = IsArticleTable

        If IsArticleTable Then
            With cboShowRecords.Items
                .Clear()
                .Add(New ComboListBoxItem("In Title or Key Words", ShowEnum.InTitleOrKeyWords))
                .Add(New ComboListBoxItem("In Title", ShowEnum.InTitle))
                .Add(New ComboListBoxItem("In Key Words", ShowEnum.InKeyWords))
            End With
            ' Selecting the first entry makes "In Title or Key Words" the starting mode, and the
            ' guard in the combo's event handler stops this from triggering a reload during load.
            cboShowRecords.SelectedIndex = 0
        End If
    End Sub
End Class
