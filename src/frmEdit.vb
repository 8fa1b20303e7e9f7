Option Explicit On

Imports System.Data.OleDb
Imports TrainDBPlus.AppSpecific

Imports TrainDBPlus.ConstantsAndEnums

''' <summary>
''' A generic add and edit dialog. Its input controls are built from the FieldList rows for
''' TableName. Layout and SwitchList records also show a list of their child records.
''' </summary>
Public Class frmEdit

    'properties
    Public Property FormMode As FormModeEnum
    Public Property TableName As String
    ReadOnly Property TableDisplayName As String
        Get
            Return AppSpecific.AddDisplaySpaces(TableName)
        End Get
    End Property
    Public Property KeyValue As Integer
    Public Property ShowSaveAndContinueButton As Boolean = False
    Public Property ShowDeleteButton As Boolean = True
    Public Property ShowSubPanel As Boolean = False
    Public Property Caller As frmList
    Public Property SubListText As String = ""
    ''' <summary>
    ''' -1 means no child was added. A child form sets this on its SubCaller after inserting a row.
    ''' </summary>
    Public Property NewSubItemKey As Integer = -1
    Public Property SubCaller As frmEdit
    ''' <summary>
    ''' The parent's key, used to fill the foreign key when adding a child record.
    ''' </summary>
    Public Property SubForeignKey As Integer = -1

    'stuff from form design
    Dim LabelLeft As Integer
    Dim LabelWidth As Integer
    Dim LabelHeight As Integer
    Dim DataLeft As Integer
    Dim DataWidth As Integer
    Dim DataHeight As Integer
    Dim DataTopStart As Integer
    Dim LabelTopOffset As Integer
    Dim DataVerticalSpacing As Integer

    'variables used to generate controls
    Dim NewTop As Integer
    Dim Fields() As AppSpecific.FieldListStructure
    Dim FieldCount As Integer = 0
    Dim IsSwitchList As Boolean

    'form-level stuff
    Private Sub frmEdit_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim ctl As Control
        Dim i As Integer
        Dim fl As AppSpecific.FieldListStructure
        Dim ctlName As String
        Dim ctlValue As Integer
        Dim cbo As cboEx
        Dim SelectSql As String
        Dim da As OleDb.OleDbDataAdapter
        Dim dt As New DataTable
        Dim dr As DataRow

        ' SetUpControls must run before either loading branch, because both look up the controls
        ' it creates. SaveValues runs last so that Cancel compares against the values as loaded,
        ' defaults included.
        Try

            'flag whether we're editing a SwitchList, which requires different functionality
            IsSwitchList = TableName = "SwitchList"

            'set the form's title based on the values of the TableName and FormMode
            Text = FormMode.ToString & " " & If(TableName Like "UserList*", GetUserListName(TableName), TableDisplayName)

            'set initial state of controls
            SetControls()

            'set up controls based on FieldList records
            SetUpControls()

            If FormMode = FormModeEnum.Add Then
                For Each ctl In pnlMain.Controls
                    If TypeOf (ctl) Is cboEx Then
                        cbo = CType(ctl, cboEx)
                        PopulateComboBox(cbo)
                        If cbo.DefaultValueKey > -1 Then
                            ' The default can only be selected after the items are loaded. The key
                            ' was stored on the control when it was created.
                            ControlHandling.SetComboListBox(cbo, cbo.DefaultValueKey)
                        End If
                    End If
                Next ctl
                Select Case TableName
                    Case "LayoutVisit"
                        ' The parent's key is written into the foreign-key text box so the saved
                        ' child row links to the parent. This needs LayoutID (or SwitchListID) to
                        ' be a visible field of the child table. The Integer is converted to text
                        ' implicitly.
                        pnlMain.Controls("txtLayoutID").Text = SubForeignKey
                    Case "SwitchListItem"
                        pnlMain.Controls("txtSwitchListID").Text = SubForeignKey
                    Case Else
                        'no cases to handle
                End Select
            Else  'edit

                'populate sub-table list
                PopulateSubList()

                'load main data table
                SelectSql = "SELECT * FROM " & TableName & " WHERE " & TableName & "ID = " & KeyValue.ToString
                da = New OleDbDataAdapter(SelectSql, cn)
                da.Fill(dt)

                'error condition:  no record found
                If dt.Rows.Count = 0 Then
                    MsgBox(TableDisplayName & " record not found.")
                    dr = Nothing
                    dt.Dispose()
                    dt = Nothing
                    da.Dispose()
                    da = Nothing
                    Me.Close()

                Else
                    dr = dt.Rows(0)

                    'populte combo boxes
                    For Each ctl In pnlMain.Controls
                        If TypeOf (ctl) Is cboEx Then
                            ' Combo controls are named "cbo" plus the column name, so removing
                            ' "cbo" gives the column to read.
                            ctlName = ctl.Name.Replace("cbo", "")
                            If Not IsDBNull(dr(ctlName)) Then
                                ' A null or non-integer stored value becomes -1, which restricts
                                ' the combo to active entries only.
                                If Integer.TryParse(dr(ctlName), ctlValue) Then
                                Else
                                    ctlValue = -1
                                End If
                            Else
                                ctlValue = -1
                            End If
                            ' Items must be loaded here, before the field loop below tries to
                            ' select the stored value.
                            PopulateComboBox(ctl, ctlValue)
                        End If
                    Next ctl

                    'populate controls
                    For i = 1 To FieldCount
                        fl = Fields(i)
                        Select Case fl.FieldTypeID
                            Case FieldTypeEnum.CheckBox
                                ControlHandling.SetCheckBox(CType(pnlMain.Controls("chk" & fl.FieldName), CheckBox), dr, fl.FieldName)
                            Case FieldTypeEnum.ComboBox
                                ControlHandling.SetComboListBox(pnlMain.Controls("cbo" & fl.FieldName), dr, fl.FieldName)
                            Case FieldTypeEnum.DatePicker
                                ControlHandling.SetDateTimePicker(CType(pnlMain.Controls("dtp" & fl.FieldName), DateTimePicker), dr, fl.FieldName)
                            Case FieldTypeEnum.ListBox
                                ControlHandling.SetComboListBox(pnlMain.Controls("lst" & fl.FieldName), dr, fl.FieldName)
                            ' Currency is shown with the current culture's "C" format, for example
                            ' 12.5 shows as "$12.50" under en-US. DoSave and DataOK remove the
                            ' currency symbol before parsing.
                            Case FieldTypeEnum.TextCurrency
                                ControlHandling.SetTextBox(CType(pnlMain.Controls("txt" & fl.FieldName), TextBox),
                                                            If(IsDBNull(dr(fl.FieldName)), "", Format(dr(fl.FieldName), "C")))
                            Case Else
                                ControlHandling.SetTextBox(CType(pnlMain.Controls("txt" & fl.FieldName), TextBox), dr, fl.FieldName)
                        End Select
                    Next i

                    dr = Nothing
                    dt.Dispose()
                    dt = Nothing
                    da.Dispose()
                    da = Nothing

                End If
            End If

            'save values for checking before exit
            SaveValues(pnlMain)

        Catch ex As Exception
            DisplayException(ex)
        End Try
    End Sub

    'buttons
    Private Sub cmdSave_Click(sender As System.Object, e As System.EventArgs) Handles cmdSave.Click
        'save current record and close form
        DoSave(True)
    End Sub

    Private Sub cmdSaveAndContinue_Click(sender As Object, e As System.EventArgs) Handles cmdSaveAndContinue.Click
        'used if adding a new sub-table record:  saves the main table record, 
        'switches the form over to edit mode, and allows for keeping sub-table 
        'data entry open without the user having to use the Edit button in the
        'sub-tables groupbox
        DoSave(False)
    End Sub

    Private Sub cmdCancel_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancel.Click
        ' Changes are compared against the snapshot taken by SaveValues after loading or after the
        ' last save.
        If HasChanged(pnlMain, True, True) Then
            If MsgBox("Values have changed - OK to discard changes?", ConfirmStyle, _
                "Warning: unsaved changes") <> MsgBoxResult.Ok Then Exit Sub
        End If
        Me.Close()
    End Sub

    Private Sub cmdDelete_Click(sender As System.Object, e As System.EventArgs) Handles cmdDelete.Click

        Dim msg As String = "OK to permanently delete this " & TableDisplayName & " record"
        Dim objCmd As New OleDbCommand
        Dim trans As OleDbTransaction = Nothing

        'verify whether related, dependent sub-table records are to be deleted too
        Select Case TableName
            Case "Layout"
                msg &= " and all of its Layout Visit records"
            Case "SwitchList"
                msg &= " and all of its Switch List Item records"
            Case Else
                'no other cases to handle
        End Select
        msg &= "?"

        ' The form closes after the prompt whether or not the user confirmed. Nothing is deleted
        ' unless OK was chosen.
        Try
            'ask user if delete is OK
            If MsgBox(msg, ConfirmStyle, "Warning: record deletion") = MsgBoxResult.Ok Then

                'yes:  start SQL transaction
                trans = cn.BeginTransaction

                'create database command
                objCmd.Connection = cn
                ' Child rows are deleted before the parent in the same transaction, so a
                ' related-record constraint cannot block the parent delete. A failure at any step
                ' leaves both tables unchanged.
                objCmd.Transaction = trans
                objCmd.CommandType = CommandType.Text

                'delete sub-table records if required
                Select Case TableName
                    Case "Layout"
                        objCmd.CommandText = "DELETE FROM LayoutVisit WHERE LayoutID = " & KeyValue.ToString
                        objCmd.ExecuteNonQuery()
                    Case "SwitchList"
                        objCmd.CommandText = "DELETE FROM SwitchListItem WHERE SwitchListID = " & KeyValue.ToString
                        objCmd.ExecuteNonQuery()
                    Case Else
                        'no other cases to handle
                End Select

                'delete main record
                objCmd.CommandText = "DELETE FROM " & TableName & " WHERE " & TableName & "ID = " & KeyValue.ToString
                objCmd.ExecuteNonQuery()

                'commit transaction and dispose of transaction object
                trans.Commit()
                trans.Dispose()

                'flag that classes which rely on this data that will require the data to be refreshed
                Select Case TableName
                    Case "RollingStock"
                        'set value so calling form (frmMain) update its class-level data values
                        frmMain.InsertUpdateDelete = True
                    Case Else
                        'no other cases to handle
                End Select

            End If

            'close current form
            Me.Close()

        Catch ex As Exception

            'build string with possible error messages from database engine, 
            'convert to lower case for comparison below to make comparison case-insensitive
            Dim msg1 As String = ex.Message.ToLower

            'if exception was thrown and transaction is open, roll transaction back
            'and dispose of the transaction object
            Try
                ' trans is Nothing if the failure happened before BeginTransaction. The inner Try
                ' absorbs the resulting error, so the message below is still shown.
                trans.Rollback()
                trans.Dispose()
            Catch ex1 As Exception
                'just cover errors
            End Try

            'for specific database exceptions, display the error message to the
            'user; otherwise, use the standard exception display routine
            Dim s1 As Integer = msg1.IndexOf("record cannot be deleted or changed because table")
            Dim s2 As Integer = msg1.IndexOf("includes related record")
            ' Both fragments must appear, and in this order, for the engine's own message to be
            ' shown. Any other failure goes to DisplayException.
            If s1 > NotFound And s2 > s1 Then
                'cannot delete because table includes individual, related records
                MsgBox(ex.Message)
            Else
                'exception is some other type; handle as usual
                DisplayException(ex)
            End If
        End Try

        'perform cleanup
        trans = Nothing
        objCmd.Dispose()
        objCmd = Nothing
    End Sub

    'sub-records
    Private Sub cmdSubAdd_Click(sender As System.Object, e As System.EventArgs) Handles cmdSubAdd.Click
        ' Switch list items cannot be added or edited from this form.
        If Not IsSwitchList Then
            Call OpenSubEditForm(FormModeEnum.Add)
        End If
    End Sub

    Private Sub cmdSubEdit_Click(sender As System.Object, e As System.EventArgs) Handles cmdSubEdit.Click
        If Not IsSwitchList Then
            Call OpenSubEditForm(FormModeEnum.Edit)
        End If
    End Sub

    Private Sub lstSub_Click(sender As System.Object, e As System.EventArgs) Handles lstSub.Click

    End Sub

    Private Sub cmdGenerateList_Click(sender As System.Object, e As System.EventArgs) Handles cmdGenerateList.Click

    End Sub

    Private Sub cmdClearList_Click(sender As System.Object, e As System.EventArgs) Handles cmdClearList.Click

    End Sub

    Private Sub cmdExportList_Click(sender As System.Object, e As System.EventArgs) Handles cmdExportList.Click

    End Sub

    Private Sub cmdMarkAsCompleted_Click(sender As System.Object, e As System.EventArgs) Handles cmdMarkAsCompleted.Click

    End Sub

    Private Sub lstSub_DoubleClick(sender As System.Object, e As System.EventArgs) Handles lstSub.DoubleClick
        If Not IsSwitchList Then
            Call OpenSubEditForm(FormModeEnum.Edit)
        End If
    End Sub

    ''' <summary>
    ''' The sub-list Edit button depends on there being a selection, so its state is recalculated on
    ''' every selection change.
    ''' </summary>
    Private Sub lstSub_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lstSub.SelectedIndexChanged
        Call SetControls()
    End Sub

    'methods
    Private Sub PopulateComboBox(ctl As Control, Optional IDValue As Integer = -1)

        ' populates ComboBoxes with code based on the control's name
        Dim SortByName As Boolean = True
        ' Fills a cboEx from the lookup table derived from the control's name. IDValue is kept in
        ' the list even if that entry is inactive.
        Dim cbo As cboEx
        Dim LookupTableName As String
        Dim LookupIDField As String
        Dim LookupNameField As String
        Dim WhereText As String
        Try
            cbo = CType(ctl, cboEx)
            LookupTableName = GetLookupTableName(ctl.Name)
            LookupIDField = LookupTableName & "ID"
            LookupNameField = LookupTableName & "Name"

            Select Case LookupTableName
                ' PublicationMonth fields look up the MonthText table instead of a table of their
                ' own name.
                Case "PublicationMonth"
                    LookupTableName = "MonthText"
                    LookupIDField = "MonthTextID"
                    LookupNameField = "MonthTextName"
                    ' With IDValue 7 for Color this gives "(ColorID = 7) OR (IsActive)". The
                    ' record's current choice stays listed even if it has since been made
                    ' inactive. With the default -1 only active entries are listed, which is the
                    ' Add-mode case.
                    WhereText = "(" & LookupIDField & " = " & IDValue.ToString & ") OR (IsActive)"
                    SortByName = False
                ' YardLocation has no filter, so every row is listed whether active or not.
                Case "YardLocation"
                    WhereText = ""
                Case Else
                    WhereText = "(" & LookupIDField & " = " & IDValue.ToString & ") OR (IsActive)"
            End Select

            cbo.Populate(LookupTableName, LookupIDField, LookupNameField, WhereText, SortByName, False)

        Catch ex As Exception
            DisplayException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the child list for Layout or SwitchList and restores or sets the selection. It does
    ''' nothing unless ShowSubPanel is set.
    ''' </summary>
    Private Sub PopulateSubList()

        'populates list of items for this master's list of items for this 
        'master
        Dim da As OleDbDataAdapter
        Dim dt As New DataTable
        Dim dr As DataRow
        Dim SelectSql As String
        Dim KeyField As String
        Dim i As Integer
        Dim itm As ComboListBoxItem
        Dim SelectedItemKey As Integer

        Try

            If ShowSubPanel Then

                'save list box's selected item's value if we're refreshing the
                'list due to return from a child call
                If lstSub.SelectedItems.Count > 0 Then
                    SelectedItemKey = ControlHandling.GetComboListBoxItemValue(lstSub)
                Else
                    SelectedItemKey = -1
                End If

                'set up SQL statement for which table to use to populate the list
                Select Case TableName
                    Case "Layout"
                        ' Visits are listed newest first.
                        SelectSql = "SELECT * FROM LayoutVisit WHERE LayoutID = " & KeyValue.ToString & " ORDER BY VisitDate DESC"
                        KeyField = "LayoutVisitID"
                    Case "SwitchList"
                        ' Outer joins keep items whose rolling stock or lookup rows are missing.
                        ' The list is sorted by reporting mark, then road number.
                        SelectSql = "SELECT SWI.SwitchListItemID, RM.ReportingMarkName, RS.RoadNumber, RST.RollingStockTypeName FROM " &
                                    "((SwitchListItem AS SWI LEFT OUTER JOIN RollingStock AS RS ON SWI.RollingStockID = RS.RollingStockID) LEFT OUTER JOIN ReportingMark AS RM ON " &
                                    "RS.ReportingMarkID = RM.ReportingMarkID) LEFT OUTER JOIN RollingStockType AS RST ON RS.RollingStockTypeID = RST.RollingStockTypeID " &
                                    "WHERE SWI.SwitchListID = " & KeyValue.ToString & " ORDER BY RM.ReportingMarkName, RS.RoadNumber"
                        KeyField = "SwitchListItemID"
                    Case Else
                        MsgBox("Invalid table name:  " & TableName)
                        Exit Sub
                End Select

                'clear existing items from list
                lstSub.Items.Clear()

                'load data and populate list
                da = New OleDbDataAdapter(SelectSql, cn)
                da.Fill(dt)
                For i = 0 To dt.Rows.Count - 1
                    dr = dt.Rows(i)
                    itm = New ComboListBoxItem
                    itm.ItemValue = dr(KeyField)
                    ' Layout visits show as the visit date in MM/dd/yyyy followed by the comments.
                    ' Switch list items show as mark, road number and type in parentheses.
                    itm.DisplayValue = If(TableName = "Layout",
                                            (Format(dr("VisitDate"), "MM/dd/yyyy") & "  " & dr("Comments")).ToString.Trim,
                                            dr("ReportingMarkName") & " " & dr("RoadNumber") & " (" & dr("RollingStockTypeName") & ")"
                                         )
                    lstSub.Items.Add(itm)
                Next i
                dr = Nothing
                dt.Dispose()
                dt = Nothing
                da.Dispose()
                da = Nothing

                'set the list box's selection, if the return from the child
                'screen didn't involve deleting an item:  case 1) if child
                'screen was in Add mode, set the value to the newly added item;
                'case 2) if child screen was in edit mode, set list item to the 
                'one previously selected; and case 3) if the list has no items
                If NewSubItemKey = -1 Then
                    ' A newly added child (NewSubItemKey) takes precedence over the previous
                    ' selection. With neither, the list is left unselected.
                    If SelectedItemKey = -1 Then
                        'no action required
                    Else
                        'scroll list 
                        ControlHandling.SetComboListBox(lstSub, SelectedItemKey)
                        'set list's top displayed to selected item if one is selected
                        If lstSub.SelectedIndices.Count > 0 Then
                            ' The selected item is scrolled to the top of the visible area so it
                            ' stays in view after reloading.
                            lstSub.TopIndex = lstSub.SelectedIndex
                        End If
                    End If
                Else
                    ControlHandling.SetComboListBox(lstSub, NewSubItemKey)
                    If lstSub.SelectedIndices.Count > 0 Then
                        lstSub.TopIndex = lstSub.SelectedIndex
                    End If
                End If

                'set state of sub-table controls
                SetControls()

                lstSub.Select()
            End If
        Catch ex As Exception
            DisplayException(ex)
        End Try
    End Sub

    Private Sub OpenSubEditForm(FormMode As FormModeEnum)

        'opens a slave (sub-table) form for editing
        Dim frm As New frmEdit

        'clear key for added item to enable later check for newly added item
        NewSubItemKey = -1

        'determine if Edit mode and if a sub-table item is selected
        If FormMode = FormModeEnum.Edit And lstSub.SelectedItems.Count = 0 Then

            'yes, but no sub-table item selected, display error message
            MsgBox("You must select a " & TableDisplayName & " record before editing it.")

        Else

            With frm
                'set class-level variables
                .FormMode = FormMode
                .SubForeignKey = KeyValue

                'set table name based on parent's table name
                Select Case TableName
                    Case "Layout"
                        .TableName = "LayoutVisit"
                    Case "SwitchList"
                        .TableName = "SwitchListItem"
                    Case Else
                        'if not a case we can handle, display an error and exit
                        MsgBox("Invalid table name:  " & TableName)
                        Exit Sub
                End Select

                'set the KeyValue value if the form is being used to edit a
                'sub-table record.  Note that Add forms do NOT save their 
                'sub-forms, so add mode only happens in an edit form for a
                'parent table form
                If FormMode = FormModeEnum.Add Then
                    .KeyValue = -1
                Else
                    .KeyValue = ControlHandling.GetComboListBoxItemValue(lstSub)
                End If

                .ShowSaveAndContinueButton = False
                .ShowDeleteButton = True
                ' Child forms never show their own sub panel, so nesting stops at one level.
                .ShowSubPanel = .ShowSaveAndContinueButton
                .SubCaller = Me
                .ShowDialog()

                ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
                ' here.
                .Dispose()
            End With
        End If

        ' The list is refreshed after the child closes, even when no child was opened because
        ' nothing was selected.
        PopulateSubList()

        frm = Nothing

    End Sub

    ''' <summary>
    ''' Validates, then inserts or updates the record through a command builder. When CloseForm is
    ''' False an added record switches the form to Edit mode.
    ''' </summary>
    Private Sub DoSave(CloseForm As Boolean)
        Dim dt As New DataTable
        Dim dr As DataRow
        Dim da As OleDbDataAdapter
        Dim cb As OleDbCommandBuilder
        Dim i As Integer
        Dim fl As AppSpecific.FieldListStructure
        Dim tb As TextBox
        Dim newValue As Decimal
        Dim newIDValue As Integer


        Dim SelectSql As String

        Try

            'test data
            If DataOK() Then

                'load table and either locate existing record or add a new one
                SelectSql = "SELECT * FROM " & TableName _
                    & If(FormMode = FormModeEnum.Edit, " WHERE " & TableName & "ID = " & KeyValue.ToString, "")
                da = New OleDbDataAdapter(SelectSql, cn)
                cb = New OleDbCommandBuilder(da)
                ' Bracket quoting makes the generated INSERT and UPDATE statements accept column
                ' names that are reserved words or contain spaces.
                cb.QuotePrefix = "["
                cb.QuoteSuffix = "]"
                da.Fill(dt)
                dr = If(FormMode = FormModeEnum.Add, dt.NewRow, dt.Rows(0))  'get new or existing record

                'put values into record
                For i = 1 To FieldCount
                    fl = Fields(i)
                    Select Case fl.FieldTypeID
                        Case FieldTypeEnum.CheckBox
                            ControlHandling.SaveCheckBox(CType(pnlMain.Controls("chk" & fl.FieldName), CheckBox), dr, fl.FieldName)
                        Case FieldTypeEnum.ComboBox
                            ControlHandling.SaveComboListBox(pnlMain.Controls("cbo" & fl.FieldName), dr, fl.FieldName)
                        Case FieldTypeEnum.DatePicker
                            ControlHandling.SaveDateTimePicker(CType(pnlMain.Controls("dtp" & fl.FieldName), DateTimePicker), dr, fl.FieldName)
                        Case FieldTypeEnum.ListBox
                            ControlHandling.SaveComboListBox(pnlMain.Controls("lst" & fl.FieldName), dr, fl.FieldName)
                        ' SysID columns are never written back, so the database keeps assigning
                        ' them.
                        Case FieldTypeEnum.SysID
                            'do nothing - value is never manually changed
                        Case Else
                            tb = CType(pnlMain.Controls("txt" & fl.FieldName), TextBox)
                            If fl.FieldTypeID = FieldTypeEnum.TextCurrency Then
                                ' An empty or unparseable amount is stored as DBNull. DataOK has
                                ' already rejected invalid text, so only a blank non-required
                                ' field reaches the DBNull branch.
                                If Decimal.TryParse(tb.Text.Replace(CurrencySymbol, ""), newValue) Then
                                    dr(fl.FieldName) = newValue
                                Else
                                    dr(fl.FieldName) = DBNull.Value
                                End If
                            Else
                                ControlHandling.SaveTextBox(tb, dr, fl.FieldName, True, True)
                            End If
                    End Select
                Next i

                'add the row to the DataTable if adding a new record
                If FormMode = FormModeEnum.Add Then
                    dt.Rows.Add(dr)
                End If

                'save all changes to DataTable, and, for New, new row's ID value, to database
                da.Update(dt)   'save new record

                'close and dispose file handles
                dr = Nothing
                dt.Dispose()
                dt = Nothing
                da.Dispose()
                da = Nothing

                'perform processing based on table
                Select Case TableName
                    Case "RollingStock"
                        'set value so calling form (frmMain) update its class-level data values
                        frmMain.InsertUpdateDelete = True
                    Case Else
                        'no other cases to handle
                End Select

                'set the NewXXXKey property if record being saved is a new one
                If FormMode = FormModeEnum.Add Then
                    ' The value returned by GetGreatestIDValue is taken as the new row's key. This
                    ' relies on the inserted row having the largest ID in the table.
                    newIDValue = GetGreatestIDValue(TableName)
                    Select Case TableName
                        Case "RollingStock"
                            frmMain.NewItemKey = newIDValue
                        Case "LayoutVisit", "SwitchListItem"
                            ' SubCaller is set only by OpenSubEditForm, so LayoutVisit and
                            ' SwitchListItem records must be added through a parent form. The
                            ' parent reads this key to select the new row after refreshing its
                            ' list.
                            SubCaller.NewSubItemKey = newIDValue
                        Case Else
                            ' Every other table is added from its frmList, which selects the new row.
                            Caller.NewItemKey = newIDValue
                    End Select
                End If

                'close or re-load data
                If CloseForm Then
                    'close form; note that there is no need to re-load anything from the 
                    'database because the current form is being closed
                    Me.Close()

                Else
                    'performing a Save and continue; re-load data so that current data
                    'matches what's displayed in the edit form, if the current form
                    'was not closed, re-set form to Edit mode, if not already set
                    SaveValues(Me)
                    If FormMode = FormModeEnum.Add Then
                        FormMode = FormModeEnum.Edit
                        ' KeyValue must be switched before PopulateSubList, which filters the
                        ' child rows by KeyValue.
                        KeyValue = newIDValue 'via earlier db call
                        pnlMain.Controls("txt" & TableName & "ID").Text = newIDValue.ToString
                        PopulateSubList()
                        ' The snapshot is taken again after the ID text box is filled in, so
                        ' Cancel does not report the new ID as an unsaved change. SetControls then
                        ' shows Delete, hides Save + Continue and enables the sub-list Add button.
                        SaveValues(Me)
                    End If

                    'set controls after the save
                    SetControls()
                End If
            End If

        Catch ex As Exception

            Dim msg As String = "the changes you requested to the table were not successful because they would create duplicate values in the index, primary key, or relationship"
            Dim msg1 As String = ex.Message.ToLower
            Dim msg2 As String = "You cannot save this record because its "

            ' A duplicate key is recognised only by matching the database engine's English message
            ' text, after lowercasing both sides. A change in that wording falls through to
            ' DisplayException.
            If msg1.IndexOf(msg) > NotFound Then
                Select Case TableName
                    Case "Color", "CouplerType", "DCCStatus", "Manufacturer", "MonthText", "Packaging",
                            "Publication", "ReportingMark", "Scale", "RollingStockType", "YardLocation", "SwitchList"
                        'Name is unique field
                        MsgBox(msg2 & TableDisplayName & " Name is already in use by another " & TableDisplayName & " record.")
                    Case "Article"
                        'Title is unique field
                        MsgBox(msg2 & "Title is already in use by another Article record.")
                    Case "Layout"
                        'Name is unique field
                        MsgBox(msg2 & "Owner Name is already in use by another Layout record.")
                    Case "LayoutVisit"
                        'VisitID is unique field
                        MsgBox(msg2 & "Visit Date is already in use by another Layout Visit record.")
                    Case "SwitchListItem"
                        MsgBox(msg2 & "Rolling Stock item is already in use by another Switch List record.")
                    Case Else
                        DisplayException(ex)
                End Select

                'other errors
            Else
                DisplayException(ex)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Collects every validation message into a single box. It returns False if any message was
    ''' produced.
    ''' </summary>
    Private Function DataOK() As Boolean

        Dim ErrMsg As String = ""
        Dim i As Integer
        Dim fl As AppSpecific.FieldListStructure
        Dim CtlName As String = ""
        Dim cbo As cboEx
        Dim dtp As DateTimePicker
        Dim lst As ListBox
        Dim tb As TextBox
        Dim MinDate As Date
        Dim MaxDate As Date
        Dim EnteredDate As Date
        Dim LimitDate As Date
        Dim LimitCurrency As Decimal
        Dim EnteredCurrency As Decimal
        Dim LimitDouble As Double
        Dim EnteredDouble As Double
        Dim LimitInt As Integer
        Dim EnteredInt As Integer
        Dim LimitSingle As Single
        Dim EnteredSingle As Single

        Try
            ' Each field's messages are detected by comparing ErrMsg with oldMsg, so a label is
            ' highlighted only when this field added text. Every field therefore needs a matching
            ' "lbl" & FieldName control, which AddControlPair always creates.
            For i = 1 To FieldCount

                'save prior error message for comparison below
                Dim oldMsg As String = ErrMsg

                'get FieldList record
                fl = Fields(i)

                'process controls based on type of field
                Select Case fl.FieldTypeID

                    Case FieldTypeEnum.CheckBox

                        'do nothing; checkbox can't be bad

                    Case FieldTypeEnum.ComboBox

                        'check for required
                        CtlName = "cbo" & fl.FieldName
                        cbo = CType(pnlMain.Controls(CtlName), cboEx)
                        If fl.IsRequired And cbo.SelectedIndex = NoSelection Then
                            AddText(ErrMsg, fl.DisplayName & " is required.")
                        End If

                    Case FieldTypeEnum.DatePicker

                        'check for required and min and max if not blank
                        CtlName = "dtp" & fl.FieldName
                        dtp = CType(pnlMain.Controls(CtlName), DateTimePicker)
                        ' A CustomFormat of DateHideFormat is how this form recognises an empty
                        ' date. Min and max limits are only checked when a date is shown.
                        If dtp.CustomFormat = DateHideFormat Then
                            If fl.IsRequired Then
                                AddText(ErrMsg, fl.DisplayName & " is required.")
                            End If
                        Else
                            If Date.TryParse(fl.MinimumValue, MinDate) Then
                                If Date.Compare(dtp.Value, MinDate) < 0 Then
                                    AddText(ErrMsg, fl.DisplayName & " may not be earlier than " & Format(MinDate, "MM/dd/yyyy") & ".")
                                End If
                            End If
                            If Date.TryParse(fl.MaximumValue, MaxDate) Then
                                If Date.Compare(dtp.Value, MaxDate) > 0 Then
                                    AddText(ErrMsg, fl.DisplayName & " may not be later than " & Format(MaxDate, "MM/dd/yyyy") & ".")
                                End If
                            End If
                        End If

                    Case FieldTypeEnum.ListBox

                        'check for required
                        CtlName = "lst" & fl.FieldName
                        lst = CType(pnlMain.Controls(CtlName), ListBox)
                        If fl.IsRequired And lst.SelectedIndex = NoSelection Then
                            AddText(ErrMsg, fl.DisplayName & " is required.")
                        End If

                    Case Else   'TextBox variants

                        CtlName = "txt" & fl.FieldName

                        'get textbox and remove extraneous spaces from user-entered field values
                        tb = CType(pnlMain.Controls(CtlName), TextBox)
                        ' The trimmed text is written back to the box, so the trimmed value is
                        ' what gets saved.
                        tb.Text = tb.Text.Trim

                        'if the box is blank, only test required status if text is required; otherwise
                        'if box is not blank, test for length and specific data type
                        If tb.Text.Length = 0 Then
                            ' System fields are never reported as required, even when blank.
                            Select Case fl.FieldTypeID
                                Case FieldTypeEnum.SysID, FieldTypeEnum.SysText, FieldTypeEnum.SysDate
                                    'do nothing - system data is not required
                                Case Else
                                    'display error if text hasn't been entered
                                    If fl.IsRequired Then
                                        AddText(ErrMsg, fl.DisplayName & " is required.")
                                    End If
                            End Select
                        Else

                            'general length test
                            If tb.Text.Length > fl.MaximumTextLength Then
                                AddText(ErrMsg, fl.DisplayName & " may not exceed " & fl.MaximumTextLength.ToString & " characters.")
                            End If

                            'specific tests per field type
                            Select Case fl.FieldTypeID

                                Case FieldTypeEnum.SysID, FieldTypeEnum.SysText, FieldTypeEnum.SysDate

                                    'do nothing:  the required and length tests are all that are necessary

                                Case FieldTypeEnum.TextCurrency

                                    'test if value is currency; if so test for min and max values if not missing
                                    If Decimal.TryParse(tb.Text.Replace(CurrencySymbol, ""), EnteredCurrency) Then
                                        'Is currency; check min and max values; can't use "max length" test
                                        If fl.MinimumValue.Length > 0 Then
                                            ' A limit that does not parse is ignored.
                                            If Decimal.TryParse(fl.MinimumValue.Replace(CurrencySymbol, ""), LimitCurrency) Then
                                                If Decimal.Compare(EnteredCurrency, LimitCurrency) < 0 Then
                                                    AddText(ErrMsg, fl.DisplayName & " may not be less than " & FormatCurrency(LimitCurrency) & ".")
                                                End If
                                            End If
                                        End If
                                        If fl.MaximumValue.Length > 0 Then
                                            If Decimal.TryParse(fl.MaximumValue.Replace(CurrencySymbol, ""), LimitCurrency) Then
                                                If Decimal.Compare(EnteredCurrency, LimitCurrency) > 0 Then
                                                    AddText(ErrMsg, fl.DisplayName & " may not be greater than " & FormatCurrency(LimitCurrency) & ".")
                                                End If
                                            End If
                                        End If

                                    Else
                                        'Case -- Not currency
                                        AddText(ErrMsg, fl.DisplayName & " must be a valid currency amount" & If(fl.IsRequired, "", " or left blank") & ".")
                                    End If

                                Case FieldTypeEnum.TextDate

                                    'test if value is a date; if so test for min and max values if not missing
                                    If Date.TryParse(tb.Text, EnteredDate) Then
                                        If fl.MinimumValue.Length > 0 Then
                                            If Date.TryParse(fl.MinimumValue, LimitDate) Then
                                                If Date.Compare(EnteredDate, LimitDate) < 0 Then
                                                    AddText(ErrMsg, fl.DisplayName & " may not be earlier than " & Format(LimitDate, "MM/dd/yyyy") & ".")
                                                End If
                                            End If
                                        End If
                                        If fl.MaximumValue.Length > 0 Then
                                            If Date.TryParse(fl.MaximumValue, LimitDate) Then
                                                If Date.Compare(EnteredDate, LimitDate) > 0 Then
                                                    AddText(ErrMsg, fl.DisplayName & " may not be later than " & Format(LimitDate, "MM/dd/yyyy") & ".")
                                                End If
                                            End If
                                        End If

                                    Else

                                        'text isn't a date
                                        AddText(ErrMsg, fl.DisplayName & " must be a valid date" & If(fl.IsRequired, "", " or left blank") & ".")

                                    End If

                                Case FieldTypeEnum.TextDouble

                                    'test if value is separate; if so test for min and max values if not missing
                                    If Double.TryParse(tb.Text, EnteredDouble) Then
                                        'is Double; check min and max values
                                        If fl.MinimumValue.Length > 0 Then
                                            If Double.TryParse(fl.MinimumValue, LimitDouble) Then
                                                If EnteredDouble < LimitDouble Then
                                                    AddText(ErrMsg, fl.DisplayName & " may not be less than " & Format(LimitDouble, "G") & ".")
                                                End If
                                            End If
                                        End If
                                        If fl.MaximumValue.Length > 0 Then
                                            If Double.TryParse(fl.MaximumValue, LimitDouble) Then
                                                If EnteredDouble > LimitDouble Then
                                                    AddText(ErrMsg, fl.DisplayName & " may not be greater than " & Format(LimitDouble, "G") & ".")
                                                End If
                                            End If
                                        End If

                                    Else

                                        'text isn't a double: add message to error messge
                                        AddText(ErrMsg, fl.DisplayName & " must be a valid double precision number" & If(fl.IsRequired, "", " or left blank") & ".")

                                    End If

                                Case FieldTypeEnum.TextInt

                                    'test if value is integer; if so test for min and max values if not missing
                                    If Integer.TryParse(tb.Text, EnteredInt) Then
                                        'is Int; check min and max values
                                        If fl.MinimumValue.Length > 0 Then
                                            If Integer.TryParse(fl.MinimumValue, LimitInt) Then
                                                If EnteredInt < LimitInt Then
                                                    AddText(ErrMsg, fl.DisplayName & " may not be less than " & Format(LimitInt, "G") & ".")
                                                End If
                                            End If
                                        End If
                                        If fl.MaximumValue.Length > 0 Then
                                            If Integer.TryParse(fl.MaximumValue, LimitInt) Then
                                                If EnteredInt > LimitInt Then
                                                    AddText(ErrMsg, fl.DisplayName & " may not be greater than " & Format(LimitInt, "G") & ".")
                                                End If
                                            End If
                                        End If

                                    Else

                                        'text isn't an integer: add message to error messge
                                        AddText(ErrMsg, fl.DisplayName & " must be a valid whole number" & If(fl.IsRequired, "", " or left blank") & ".")

                                    End If

                                Case FieldTypeEnum.TextSingleLine, FieldTypeEnum.TextMultiLine

                                    'length test covers this type
                                    'perform min and max string value evaluation
                                    If fl.MinimumValue.Length > 0 Then
                                        ' Text limits use the VB string comparison operators, so
                                        ' the order follows the project's Option Compare setting.
                                        If tb.Text < fl.MinimumValue Then
                                            AddText(ErrMsg, fl.DisplayName & " may not be alphabetically less than " & fl.MinimumValue & ".")
                                        End If
                                    End If
                                    If fl.MaximumValue.Length > 0 Then
                                        If tb.Text > fl.MaximumValue Then
                                            AddText(ErrMsg, fl.DisplayName & " may not be alphabetically greater than " & fl.MaximumValue & ".")
                                        End If
                                    End If

                                Case FieldTypeEnum.TextSingle

                                    'single precision 

                                    'test if value is separate; if so test for min and max values if not missing
                                    If Single.TryParse(tb.Text, EnteredSingle) Then
                                        'is single; check min and max values
                                        If fl.MinimumValue.Length > 0 Then
                                            If Single.TryParse(fl.MinimumValue, LimitSingle) Then
                                                If EnteredSingle < LimitSingle Then
                                                    AddText(ErrMsg, fl.DisplayName & " may not be less than " & Format(LimitSingle, "G") & ".")
                                                End If
                                            End If
                                        End If
                                        If fl.MaximumValue.Length > 0 Then
                                            If Single.TryParse(fl.MaximumValue, LimitSingle) Then
                                                If EnteredSingle > LimitSingle Then
                                                    AddText(ErrMsg, fl.DisplayName & " may not be greater than " & Format(LimitSingle, "G") & ".")
                                                End If
                                            End If
                                        End If

                                    Else

                                        'text isn't a single: add message to error messge
                                        AddText(ErrMsg, fl.DisplayName & " must be a valid single precision number" & If(fl.IsRequired, "", " or left blank") & ".")

                                    End If

                            End Select
                        End If

                End Select

                'check to see if anything new was identified as being wrong; if so set the background color;
                'if not, change the color to the standard system label color
                pnlMain.Controls("lbl" & fl.FieldName).BackColor = If(ErrMsg = oldMsg,
                                                                        System.Drawing.SystemColors.Control,
                                                                        ConstantsAndEnums.WarningBackColor)
            Next i

            'table-specific processing (independent of control data field requirements)
            If TableName = "RollingStock" Then
                Dim SoldCtrl As CheckBox
                If ControlExists(pnlMain, "chkSold") Then
                    SoldCtrl = CType(pnlMain.Controls("chkSold"), CheckBox)
                    If Not SoldCtrl.Checked Then
                        If ControlExists(pnlMain, "dtpSoldDate") Then
                            dtp = CType(pnlMain.Controls("dtpSoldDate"), DateTimePicker)
                            ' DateShowFormat marks a picker that shows a date.
                            If dtp.CustomFormat = DateShowFormat Then
                                AddText(ErrMsg, "Sold Date may not be entered unless Sold is checked.")
                            End If
                        End If
                        If ControlExists(pnlMain, "txtSoldPrice") Then
                            tb = CType(pnlMain.Controls("txtSoldPrice"), TextBox)
                            If tb.Text.Trim.Length > 0 Then
                                AddText(ErrMsg, "Sold Price may not be entered unless Sold is checked.")
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' An exception blocks the save, because the added text makes DataOK return False.
            DisplayException(ex)
            AddText(ErrMsg, "Error during data verification.")
        End Try

        'return True if no error text, False if some
        If ErrMsg.Length = 0 Then
            Return True
        Else
            MsgBox(ErrMsg)
            Return False
        End If

    End Function

    Private Sub SetControls()

        'set properties of various controls
        cmdSave.Enabled = True
        ' Save + Continue appears only while adding, because afterwards the form switches to Edit
        ' mode.
        cmdSaveAndContinue.Visible = ShowSaveAndContinueButton And FormMode = FormModeEnum.Add
        cmdCancel.Enabled = True
        cmdDelete.Visible = ShowDeleteButton And FormMode = FormModeEnum.Edit

        EnableSwitchListButtons(IsSwitchList)

        ' At 312 pixels the panel ends at 16 + 312 = 328, which leaves room for the switch list
        ' buttons placed at 352.
        pnlMain.Height = If(IsSwitchList, 312, 386)

        pnlSub.Visible = ShowSubPanel
        If ShowSubPanel Then
            'set visibility of sub-panel controls based on access mode
            lblSub.Text = SubListText
            ' Sub-records can only be added in Edit mode, because a child needs the parent's saved
            ' key.
            cmdSubAdd.Enabled = FormMode = FormModeEnum.Edit And Not IsSwitchList
            cmdSubEdit.Enabled = lstSub.SelectedItems.Count > 0 And Not IsSwitchList
        End If

        'set component table logic here
        If IsSwitchList Then
            ' For switch lists every action except Cancel is disabled. This overrides the settings
            ' made above.
            cmdSave.Enabled = False
            cmdSaveAndContinue.Enabled = False
            cmdCancel.Enabled = True
            cmdDelete.Enabled = False
            cmdSubAdd.Enabled = False
            cmdSubEdit.Enabled = False
            cmdGenerateList.Enabled = False
            cmdClearList.Enabled = False
            cmdExportList.Enabled = False
            cmdMarkAsCompleted.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' These buttons are visible only in Edit mode, and only for switch lists.
    ''' </summary>
    Private Sub EnableSwitchListButtons(Setting As Boolean)

        'enables or disables switch list-related buttons
        cmdGenerateList.Visible = Setting And FormMode = FormModeEnum.Edit
        cmdClearList.Visible = Setting And FormMode = FormModeEnum.Edit
        cmdExportList.Visible = Setting And FormMode = FormModeEnum.Edit
        cmdMarkAsCompleted.Visible = Setting And FormMode = FormModeEnum.Edit

    End Sub

    ''' <summary>
    ''' Replaces the four prototype controls with one label and input pair per visible FieldList
    ''' row.
    ''' </summary>
    Private Sub SetUpControls()
        'generates the controls on the screen based on the data stored in the FieldList table
        Dim i As Integer
        Dim da As OleDbDataAdapter
        Dim dt As New DataTable
        Dim dr As DataRow
        Dim SelectSql As String
        Dim LastLabel As Label

        Try
            'save postiions and sizes of prototype labels text box controls for use in positioning dynamically-created ones
            LabelLeft = Label1.Left
            LabelWidth = Label1.Width
            LabelHeight = Label1.Height
            DataLeft = TextBox1.Left
            DataWidth = TextBox1.Width
            DataHeight = TextBox1.Height
            DataTopStart = TextBox1.Top
            LabelTopOffset = Label1.Top - TextBox1.Top
            ' Spacing is taken from the two prototype rows at design size: TextBox2.Top 36 -
            ' (TextBox1.Top 8 + height 20) = 8 pixels between rows, and LabelTopOffset = 8 - 8 =
            ' 0. All of these must be read before the prototypes are disposed below, because the
            ' disposed controls leave pnlMain.
            DataVerticalSpacing = TextBox2.Top - (DataTopStart + DataHeight)

            'discard prototype labels and text boxes
            Label1.Dispose()
            Label2.Dispose()
            TextBox1.Dispose()
            TextBox2.Dispose()

            'set top of control(s) based on prototype textbox position 
            NewTop = DataTopStart

            'process field-specific records and add data input controls to form
            SelectSql = "SELECT * FROM FieldList " &
                        "WHERE TableListID = " & GetTableListID(TableName, Nothing) & " " &
                        "ORDER BY FieldPosition"
            da = New OleDbDataAdapter(SelectSql, cn)
            da.Fill(dt)

            ' Controls are created in FieldPosition order, which sets their top-to-bottom order on
            ' the form.
            For i = 0 To dt.Rows.Count - 1
                dr = dt.Rows(i)
                AddControlPair(dr)
            Next i
            dr = Nothing
            dt.Dispose()
            dt = Nothing
            da.Dispose()
            da = Nothing

            'add a label at the bottom of the form  (this is needed to get the ScrollBars to show if there are enough controls)
            LastLabel = New Label
            ' After n single-line fields NewTop is 8 + n * 28. This label spans the last 8-pixel
            ' gap, so AutoScroll includes that bottom margin in the scroll range.
            With LastLabel
                .Top = NewTop - DataVerticalSpacing
                .Height = DataVerticalSpacing
                .Visible = True
            End With
            pnlMain.Controls.Add(LastLabel)

        Catch ex As Exception
            DisplayException(ex)
        End Try

    End Sub

    Private Sub AddControlPair(dr As DataRow)
        'add FieldList control and its associated label
        Dim ctl As Control
        Dim fl As AppSpecific.FieldListStructure
        Dim IsDefaultValue As Boolean
        Dim chk As CheckBox, cbo As cboEx, dtp As DateTimePicker,
            lst As ListBox, tb As TextBox, lbl As Label
        Dim intValue As Integer
        Dim DateValue As Date

        ' Rows with IsVisible false get no control and no Fields entry, so those columns are
        ' neither loaded, validated nor written by this form.
        Try

            'skip record if it is not visible
            If CType(dr("IsVisible"), Boolean) Then

                'increment FieldCount counter and create new element in Fields array
                FieldCount += 1
                ' Fields is 1-based and element 0 is never filled, so every loop over it runs 1 To
                ' FieldCount. The array only grows for visible FieldList rows.
                ReDim Preserve Fields(0 To FieldCount)

                'populate FieldListStructure structure
                With Fields(FieldCount)
                    .FieldListID = CInt(dr("FieldListID"))
                    .TableListID = CInt(dr("TableListID"))
                    .FieldName = CStr(dr("FieldName"))
                    ' "UserList?" matches exactly one character after UserList. The ID and Name
                    ' fields of those tables take their captions from GetUserListName.
                    If TableName Like "UserList?" Then
                        If .FieldName Like "UserList?ID" Then
                            .DisplayName = GetUserListName(TableName) & " ID"
                        ElseIf .FieldName Like "UserList?Name" Then
                            .DisplayName = GetUserListName(TableName) & " Name"
                        Else
                            .DisplayName = CStr(dr("DisplayName"))
                        End If
                    Else
                        .DisplayName = CStr(dr("DisplayName"))
                    End If
                    .FieldTypeID = CType(dr("FieldTypeID"), Integer)
                    .FieldPosition = CInt(dr("FieldPosition"))
                    .IsVisible = CBool(dr("IsVisible"))
                    .IsRequired = CBool(dr("IsRequired"))
                    ' MaximumTextLength is compared with the trimmed text length in DataOK, so a
                    ' value of 0 rejects any non-empty entry.
                    .MaximumTextLength = ZeroIfNull(dr("MaximumTextLength"))
                    .DefaultValue = dr("DefaultValue").ToString
                    .MinimumValue = CStr(dr("MinimumValue"))
                    .MaximumValue = CStr(dr("MaximumValue"))
                End With

                'cache current element for easier use
                fl = Fields(FieldCount)

                'create the appropriate control based on the FieldTypeID and set
                'various properties from the field list
                IsDefaultValue = FormMode = FormModeEnum.Add And fl.DefaultValue.Length > 0

                'create control based on field type
                Select Case fl.FieldTypeID

                    ' Defaults apply only in Add mode and only when DefaultValue is non-empty. A
                    ' default that fails to parse for its type leaves the control empty.
                    Case FieldTypeEnum.CheckBox

                        chk = New System.Windows.Forms.CheckBox
                        chk.Name = "chk" & fl.FieldName
                        chk.Width = 25
                        If IsDefaultValue Then
                            ' "True" or "Yes" checks the box and "False" or "No" leaves it
                            ' unchecked, in any case: the defaults Customize accepts.
                            Select Case fl.DefaultValue.Trim.ToUpper
                                Case "TRUE", "YES"
                                    chk.Checked = True
                            End Select
                        End If
                        ctl = chk

                    Case FieldTypeEnum.ComboBox

                        cbo = New cboEx
                        cbo.Name = "cbo" & fl.FieldName
                        cbo.Width = DataWidth
                        cbo.DropDownStyle = ComboBoxStyle.DropDownList
                        If IsDefaultValue Then
                            ' For combos the default is a lookup key, not an index. It is applied
                            ' in frmEdit_Load after the items are loaded.
                            If Integer.TryParse(fl.DefaultValue, intValue) Then
                                cbo.DefaultValueKey = intValue
                            End If
                        End If
                        ctl = cbo

                    Case FieldTypeEnum.DatePicker

                        dtp = New dtpEx
                        dtp.Name = "dtp" & fl.FieldName
                        dtp.Width = 100
                        If IsDefaultValue Then
                            If Date.TryParse(fl.DefaultValue, DateValue) Then
                                dtp.Value = DateValue
                                ' DateShowFormat marks the picker as holding a date.
                                dtp.CustomFormat = DateShowFormat
                            End If
                        End If
                        ctl = dtp

                    Case FieldTypeEnum.ListBox

                        lst = New ListBox
                        lst.Name = "lst" & fl.FieldName
                        lst.Width = DataWidth
                        If IsDefaultValue Then
                            If Integer.TryParse(fl.DefaultValue, intValue) Then
                                ' As for combos, the default is a lookup key, not an index.
                                ControlHandling.SetComboListBox(lst, intValue)
                            End If
                        End If
                        ctl = lst

                    Case Else   'TextBox variants

                        tb = New TextBox
                        tb.Name = "txt" & fl.FieldName
                        tb.Width = DataWidth
                        tb.TextAlign = HorizontalAlignment.Left
                        tb.Multiline = (fl.FieldTypeID = FieldTypeEnum.TextMultiLine)
                        If tb.Multiline Then
                            ' Multiline boxes are 3.6 rows tall: CInt(20 * 3.6) = 72, so the next
                            ' control moves down 72 + 8 = 80 pixels instead of 20 + 8 = 28.
                            tb.Height = CInt(DataHeight * 3.6)
                            tb.ScrollBars = ScrollBars.Vertical
                        Else
                            tb.Height = DataHeight
                        End If

                        'check for disabled/read-only controls
                        Select Case fl.FieldTypeID
                            Case FieldTypeEnum.SysID, FieldTypeEnum.SysText, FieldTypeEnum.SysDate
                                ' System fields are shown read-only in the system colour.
                                tb.Enabled = False
                                tb.BackColor = SysControlColor
                            Case Else
                                tb.Enabled = True
                        End Select

                        'set default
                        If IsDefaultValue Then
                            tb.Text = fl.DefaultValue
                        End If
                        ctl = tb

                End Select

                'set location in panel
                ctl.Left = DataLeft
                ctl.Top = NewTop

                'add control to form
                pnlMain.Controls.Add(ctl)

                'create associated Label control
                lbl = New System.Windows.Forms.Label
                With lbl
                    .Name = "lbl" & fl.FieldName
                    'append ": " to end of label text; add asterisks if required
                    Select Case fl.FieldTypeID
                        Case FieldTypeEnum.SysText, FieldTypeEnum.SysID, FieldTypeEnum.SysDate
                            .Text = fl.DisplayName & ":   "
                        Case Else
                            ' Two asterisks mark a required field. System fields never carry them.
                            .Text = fl.DisplayName & If(fl.IsRequired, ": **", ":   ")
                    End Select
                    .AutoSize = False
                    .TextAlign = System.Drawing.ContentAlignment.MiddleRight
                    .Left = LabelLeft
                    .Width = LabelWidth
                    .Top = NewTop + LabelTopOffset
                    .Height = LabelHeight
                End With

                'add LBL to form
                pnlMain.Controls.Add(lbl)

                'increment top number so next control created will be lower on the page
                NewTop += ctl.Height + DataVerticalSpacing
            End If

        Catch ex As Exception
            DisplayException(ex)
        End Try

    End Sub
End Class
