' Shows the rolling stock records in a filterable, sortable list and acts as the hub that opens
' every other dialog. On load it prepares the environment and compacts the database, running
' catch-up backups if needed. It then fills the filter combos, builds the list columns and loads
' the list. Any filter change or column-header click rebuilds the list through PopulateList, which
' assembles the SQL from the combo selections and the SortField/SortDirection state. Adding or
' editing goes through OpenEditForm, which resets NewItemKey and InsertUpdateDelete, shows the
' edit dialog modally and reloads only when InsertUpdateDelete has become True. LoadFinished keeps
' the combo events from reloading until Load has finished.
Imports System.Data.OleDb

Public Class frmMain

    ''' <summary>
    ''' -1 means no newly added row to focus. Any other value makes PopulateList select the row
    ''' whose Tag equals it, in preference to the row that was selected before. OpenEditForm resets
    ''' it to -1 before each edit dialog.
    ''' </summary>
    Public Property NewItemKey As Integer = -1
    ''' <summary>
    ''' OpenEditForm resets this to False before showing the edit dialog and reads it afterwards,
    ''' reloading the list only when it is True.
    ''' </summary>
    Public Property InsertUpdateDelete As Boolean = False

    Public AppData As clsAppData

    ''' <summary>
    ''' Pixel widths indexed by list column position, in the same order as SortFieldEnum.
    ''' ResetColumnWidths reads exactly six entries, so adding a column means adding a width here.
    ''' </summary>
    Private ColumnWidth() As Integer = {40, 66, 66, 102, 70, 156}
    ''' <summary>
    ''' Holds the SQL expression placed after ORDER BY, so it must name a column alias used in
    ''' PopulateList's query. Both sort fields start on the reporting mark, so a first click on that
    ''' header sorts it DESC rather than ASC.
    ''' </summary>
    Private SortField As String = "RM.ReportingMarkName"
    ''' <summary>
    ''' Compared with SortField in lvwMain_ColumnClick to tell a repeat click on the same header
    ''' (toggle direction) from a click on a new one (reset to ASC).
    ''' </summary>
    Private LastSortField As String = "RM.ReportingMarkName"
    Private SortDirection As String = "ASC"
    ''' <summary>
    ''' Stays False while Load sets the combos' SelectedIndex, because those assignments raise
    ''' SelectedIndexChanged before all combos and columns exist. If Load throws, it never becomes
    ''' True and later filter changes do not reload the list.
    ''' </summary>
    Private LoadFinished As Boolean = False

    ''' <summary>
    ''' Values equal the list view column indexes in the order Load adds the columns, so e.Column in
    ''' lvwMain_ColumnClick maps straight onto them.
    ''' </summary>
    Private Enum SortFieldEnum
        ID = 0
        ReportingMark = 1
        RoadNumber = 2
        RollingStockType = 3
        YardLocation = 4
        Notes = 5
    End Enum

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try

            frmSplash.Close()

            AppSpecific.SetUpEnvironment()

            AppData = New clsAppData

            ' Appends the file version and database path to the caption set in the designer.
            Text = Text & ConstantsAndEnums.BuildInfo.FileVersion & " - database " & AppSpecific.GetDBFileSpec

            ' Any stored value other than the exact string "True", including a missing setting,
            ' shows the license dialog.
            If AppSpecific.GetSettingValue("LicenseAccepted") <> "True" Then
                frmAcceptLicense.ShowDialog()
            End If

            ' The connection is closed around CompactDB so the database file is not held open
            ' while it is compacted, then reopened before anything else queries it.
            AppSpecific.CloseConnection()
            AppSpecific.CompactDB()

            AppSpecific.WriteTextFile(AppSpecific.GetLicenseFileSpec, AppSpecific.GetHash(AppSpecific.GetInstallationNumber), False)

            AppSpecific.OpenConnection()

            ' FormClosed writes "False" to this setting before running the shutdown backups. If
            ' the setting is not "True" at startup, the backups are run here instead.
            If AppSpecific.GetSettingValue("BackupsCompletedAtLastShutDown") <> "True" Then
                AppSpecific.DoAutoBackups(False)
            End If

            ' PopulateList treats index 0 of each lookup combo as no filter, so each combo starts
            ' at 0. These SelectedIndex changes do not reload the list because LoadFinished is
            ' still False.
            cboReportingMark.Populate("ReportingMark", "ReportingMarkID", "ReportingMarkName", "", True, True)
            cboReportingMark.SelectedIndex = 0
            cboReportingMark.SetSpecialKeysEnabled(False, False)
            cboRollingStockType.Populate("RollingStockType", "RollingStockTypeID", "RollingStockTypeName", "", True, True)
            cboRollingStockType.SelectedIndex = 0
            cboRollingStockType.SetSpecialKeysEnabled(False, False)
            cboYardLocation.Populate("YardLocation", "YardLocationID", "YardLocationName", "", True, True)
            cboYardLocation.SelectedIndex = 0
            cboYardLocation.SetSpecialKeysEnabled(False, False)

            ' PopulateList turns ItemValue 1 into "NOT RS.Sold" and any other value at a positive
            ' index into "RS.Sold". Index 0 adds no condition.
            cboSoldStatus.Items.Add(New ComboListBoxItem("~ All Records", 0))
            cboSoldStatus.Items.Add(New ComboListBoxItem("Unsold Only", 1))
            cboSoldStatus.Items.Add(New ComboListBoxItem("Sold Only", 2))
            cboSoldStatus.SelectedIndex = 0
            cboSoldStatus.SetSpecialKeysEnabled(False, False)

            ' Clear also removes the columns. They are re-added in SortFieldEnum order, which
            ' ColumnWidth and the sub-items in PopulateList both rely on.
            lvwMain.Clear()

            ControlHandling.AddListViewColumn(lvwMain, "ID")
            ControlHandling.AddListViewColumn(lvwMain, "Rep. Mark.")
            ControlHandling.AddListViewColumn(lvwMain, "Road #")
            ControlHandling.AddListViewColumn(lvwMain, "Rolling Stock Type")
            ControlHandling.AddListViewColumn(lvwMain, "Yard Loc.")
            ControlHandling.AddListViewColumn(lvwMain, "Notes")

            ResetColumnWidths()

            PopulateList()

            LoadFinished = True

        Catch ex As Exception

            Miscellaneous.DisplayException(ex)

        End Try

    End Sub

    ''' <summary>
    ''' The flag is cleared before DoAutoBackups(True), so a shutdown that does not complete its
    ''' backups leaves it not "True" and the next Load runs them.
    ''' </summary>
    Private Sub frmMain_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        AppSpecific.SetSettingValue("BackupsCompletedAtLastShutDown", "False")

        AppSpecific.DoAutoBackups(True)

        AppSpecific.CloseConnection()

    End Sub

    Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    Private Sub lvwMain_Click(sender As Object, e As EventArgs) Handles lvwMain.Click

    End Sub

    ''' <summary>
    ''' Maps the clicked column index to its SQL sort expression. Clicking the same header again
    ''' flips the direction. For example, clicking Road # after the initial state gives
    ''' RS.RoadNumber ASC, and a second click gives DESC. Unknown columns leave the sort unchanged.
    ''' </summary>
    Private Sub lvwMain_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles lvwMain.ColumnClick

        Select Case e.Column
            Case SortFieldEnum.ID
                SortField = "RS.RollingStockID"
            Case SortFieldEnum.ReportingMark
                SortField = "RM.ReportingMarkName"
            Case SortFieldEnum.RoadNumber
                SortField = "RS.RoadNumber"
            Case SortFieldEnum.RollingStockType
                SortField = "RST.RollingStockTypeName"
            Case SortFieldEnum.YardLocation
                SortField = "YL.YardLocationName"
            Case SortFieldEnum.Notes
                SortField = "RS.Notes"
            Case Else
                Exit Sub
        End Select

        If SortField = LastSortField Then
            SortDirection = IIf(SortDirection = "ASC", "DESC", "ASC")
        Else
            SortDirection = "ASC"
        End If

        LastSortField = SortField

        PopulateList()

    End Sub

    Private Sub lvwMain_DoubleClick(sender As Object, e As EventArgs) Handles lvwMain.DoubleClick

        EditRollingStock()

    End Sub

    Private Sub lvwMain_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvwMain.SelectedIndexChanged

        SetControls()

    End Sub

    Private Sub cboReportingMark_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboReportingMark.SelectedIndexChanged

        RepopulateList()

    End Sub

    Private Sub cboRollingStockType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboRollingStockType.SelectedIndexChanged

        RepopulateList()

    End Sub

    Private Sub cboYardLocation_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboYardLocation.SelectedIndexChanged

        RepopulateList()

    End Sub

    Private Sub cboSoldStatus_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSoldStatus.SelectedIndexChanged

        RepopulateList()

    End Sub

    Private Sub cmdEditSelectedRollingStock_Click(sender As Object, e As EventArgs) Handles cmdEditSelectedRollingStock.Click

        EditRollingStock()

    End Sub

    Private Sub cmdResetColumnWidths_Click(sender As Object, e As EventArgs) Handles cmdResetColumnWidths.Click

        ResetColumnWidths()

    End Sub

    Private Sub cmdAddNewRollingStock_Click(sender As Object, e As EventArgs) Handles cmdAddNewRollingStock.Click

        ' Without a standard license, adding is allowed only while the RollingStock table has
        ' fewer than 50 rows. At 49 rows the edit form opens, and at 50 the upgrade message is
        ' shown instead.
        If AppSpecific.IsStandardLicense Or AppSpecific.GetRecordCount("RollingStock") < 50 Then
            OpenEditForm("RollingStock", ConstantsAndEnums.FormModeEnum.Add, -1, False)
        Else
            MsgBox("Entering more than " & 50.ToString & " Rolling Stock records requires an upgrade to a Standard license.  Please select 'License' for more information.")
        End If

    End Sub

    Private Sub cmdArticlesAndBooks_Click(sender As Object, e As EventArgs) Handles cmdArticlesAndBooks.Click

        OpenListForm("Article")

    End Sub

    Private Sub cmdLayouts_Click(sender As Object, e As EventArgs) Handles cmdLayouts.Click

        OpenListForm("Layout")

    End Sub

    Private Sub cmdSwitchListsAndConsists_Click(sender As Object, e As EventArgs) Handles cmdSwitchListsAndConsists.Click

        OpenListForm("SwitchList")

    End Sub

    Private Sub cmdListMaintenance_Click(sender As Object, e As EventArgs) Handles cmdListMaintenance.Click

        OpenListForm("TableList")

    End Sub

    Private Sub cmdReportsAndDataExports_Click(sender As Object, e As EventArgs) Handles cmdReportsAndDataExports.Click

        Using frmReportsAndDataExports As New frmReportsAndDataExports
            frmReportsAndDataExports.ShowDialog()
        End Using

    End Sub

    Private Sub cmdDataImports_Click(sender As Object, e As EventArgs) Handles cmdDataImports.Click

        ' Remembers the sold-status index so the combo can be nudged after the import dialog
        ' closes.
        Dim SoldStatus As Integer = cboSoldStatus.SelectedIndex

        Cursor = Cursors.WaitCursor

        Using frmImport As New frmImport
            frmImport.ShowDialog()
        End Using
        ' Assigning the same index would raise no SelectedIndexChanged, so the combo is moved to
        ' another index and back, reloading the list after the import. For example, index 2 goes
        ' to 0 and then returns to 2.
        cboSoldStatus.SelectedIndex = (SoldStatus + 1) Mod 3
        cboSoldStatus.SelectedIndex = SoldStatus

        Cursor = Cursors.Default

    End Sub

    Private Sub cmdBackupData_Click(sender As Object, e As EventArgs) Handles cmdBackupData.Click

        Dim SaveFileDialog As New SaveFileDialog
        ' Captured once so the date and time parts of the suggested file name come from the same
        ' instant.
        Dim Today As DateTime = Now

        Try
            With SaveFileDialog
                .InitialDirectory = AppSpecific.GetBackupPath()
                .Filter = "Database files (*.mdb)|*.mdb|All files (*.*)|*.*"
                .FilterIndex = 1
                .RestoreDirectory = True
                ' The suggested name is the manual backup prefix, the numeric date, an underscore,
                ' the numeric time and ".mdb".
                .FileName = AppSpecific.ManualBackupPrefix & AppSpecific.GetNumericDateString(Today, "") & "_" & AppSpecific.GetNumericTimeString(Today, "") & ".mdb"

                Select Case .ShowDialog

                    Case DialogResult.OK
                        ' Overwrite is True, so choosing an existing file name replaces that file
                        ' without a further prompt.
                        My.Computer.FileSystem.CopyFile(AppSpecific.GetDBFileSpec, .FileName, True)
                        MsgBox("Backup completed successfully.")

                    Case DialogResult.Cancel
                        MsgBox("Backup cancelled.")

                End Select
            End With

        Catch ex As Exception
            Call Miscellaneous.DisplayException(ex)
            MsgBox("Backup failed due to error.")
        End Try

        SaveFileDialog.Dispose()
        SaveFileDialog = Nothing

    End Sub

    Private Sub cmdRestoreData_Click(sender As Object, e As EventArgs) Handles cmdRestoreData.Click

        Dim OpenFileDialog As New OpenFileDialog

        Try
            With OpenFileDialog
                .InitialDirectory = AppSpecific.GetBackupPath()
                .Filter = "Database files (*.mdb)|*.mdb|All files (*.*)|*.*"
                .FilterIndex = 1
                .RestoreDirectory = True

                Select Case .ShowDialog

                    Case DialogResult.OK
                        ' The destructive steps run only when the confirmation returns OK. Any
                        ' other answer reports the restore as cancelled.
                        If MsgBox("You are about to replace your existing database with the selected backup copy." &
                                  "  This operation cannot be reversed.  OK to continue?",
                                  ConfirmStyle, "Warning!") = MsgBoxResult.Ok Then
                            ' The connection is closed first so the database file can be deleted
                            ' and replaced. It is reopened and the list reloaded so the form shows
                            ' the restored data.
                            AppSpecific.CloseConnection()
                            ' The current database goes to the recycle bin rather than being
                            ' removed outright. The copy then writes the backup to the same path.
                            My.Computer.FileSystem.DeleteFile(AppSpecific.GetDBFileSpec, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
                            My.Computer.FileSystem.CopyFile(.FileName, AppSpecific.GetDBFileSpec)
                            AppSpecific.OpenConnection()
                            PopulateList()
                            MsgBox("Restore completed successfully.")
                        Else
                            MsgBox("Restore cancelled.")
                        End If

                    Case DialogResult.Cancel
                        MsgBox("Restore cancelled.")

                End Select
            End With

        Catch ex As Exception
            Call Miscellaneous.DisplayException(ex)
            MsgBox("Restore failed due to error.")
        End Try

        OpenFileDialog.Dispose()
        OpenFileDialog = Nothing

    End Sub

    Private Sub cmdCustomize_Click(sender As Object, e As EventArgs) Handles cmdCustomize.Click

        Dim Form As New frmCustomizeList

        Form.ShowDialog()
        Form.Dispose()
        Form = Nothing

    End Sub

    Private Sub cmdSystemSettings_Click(sender As Object, e As EventArgs) Handles cmdSystemSettings.Click

        Dim Form As New frmSystemSettings

        Form.ShowDialog()
        Form.Dispose()
        Form = Nothing

    End Sub

    Private Sub cmdLicense_Click(sender As Object, e As EventArgs) Handles cmdLicense.Click

        Dim Form As New frmLicense

        Form.ShowDialog()
        Form.Dispose()
        Form = Nothing

    End Sub

    Private Sub cmdInquiries_Click(sender As Object, e As EventArgs) Handles cmdInquiries.Click

        MsgBox("Please send any questions about this software to inquiries@mailhost.example.")

    End Sub

    Private Sub cmdAbout_Click(sender As Object, e As EventArgs) Handles cmdAbout.Click

        Dim Form As New frmAbout

        Form.ShowDialog()
        Form.Dispose()
        Form = Nothing

    End Sub

    Private Sub cmdViewManual_Click(sender As Object, e As EventArgs) Handles cmdViewManual.Click

        AppSpecific.UnderConstruction()

    End Sub

    Private Sub cmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Shows frmEdit modally for one record, using KeyValue -1 for a new record. The two public
    ''' flags are reset first, so only changes made during this dialog decide whether the list
    ''' reloads and which row is reselected.
    ''' </summary>
    Private Sub OpenEditForm(TableName As String, FormMode As ConstantsAndEnums.FormModeEnum, KeyValue As Integer, Optional ByVal ShowSaveAndContinueButton As Boolean = False, Optional ByVal ShowDeleteButton As Boolean = True, Optional ByVal ShowSubPanel As Boolean = False)

        Dim Form As New frmEdit

        NewItemKey = -1
        InsertUpdateDelete = False

        With Form
            .FormMode = FormMode
            .TableName = TableName
            .KeyValue = KeyValue
            .ShowSaveAndContinueButton = ShowSaveAndContinueButton
            .ShowDeleteButton = ShowDeleteButton
            .ShowSubPanel = ShowSubPanel
            .ShowDialog()

            .Dispose()
        End With

        If InsertUpdateDelete Then
            PopulateList()
        End If

    End Sub

    ''' <summary>
    ''' Each item's Tag holds its RollingStockID as text, so CInt turns it back into the key the
    ''' edit form needs.
    ''' </summary>
    Private Sub EditRollingStock()

        If lvwMain.SelectedItems.Count > 0 Then
            OpenEditForm("RollingStock", ConstantsAndEnums.FormModeEnum.Edit, CInt(lvwMain.SelectedItems(0).Tag), False)
        Else
            MsgBox("You must select a Rolling Stock record before editing it.")
        End If

    End Sub

    ''' <summary>
    ''' Editing needs a selected row. The other two buttons are always re-enabled.
    ''' </summary>
    Private Sub SetControls()

        cmdEditSelectedRollingStock.Enabled = lvwMain.SelectedItems.Count > 0
        cmdResetColumnWidths.Enabled = True
        cmdAddNewRollingStock.Enabled = True

    End Sub

    ''' <summary>
    ''' Rebuilds the list from the database, applying the combo filters and the current sort. It
    ''' then restores the selection, preferring NewItemKey, and reports the row count in lblStatus.
    ''' Errors are displayed rather than thrown, and the controls are refreshed either way.
    ''' </summary>
    Public Sub PopulateList()

        Dim SQLString, WhereClause As String
        Dim DA As OleDbDataAdapter
        Dim Table As New DataTable
        Dim Row As DataRow
        Dim Count As Integer
        Dim ListViewItem As ListViewItem
        Dim SelectedItemTagValue As Integer
        Dim I As Integer
        Dim ComboListBoxItem As ComboListBoxItem

        WhereClause = ""

        Try

            With Me
                ' The selected row's Tag is remembered before Clear so the same record can be
                ' reselected after the rebuild. -1 means nothing was selected.
                If lvwMain.SelectedItems.Count > 0 Then
                    SelectedItemTagValue = lvwMain.SelectedItems.Item(0).Tag
                Else
                    SelectedItemTagValue = -1
                End If

                lvwMain.Items.Clear()

                ' Each active filter is ANDed onto the clause. For example, reporting mark ID 3
                ' with "Unsold Only" yields "WHERE (RS.ReportingMarkID = 3) AND (NOT RS.Sold) ".
                If cboReportingMark.SelectedIndex > 0 Then
                    ComboListBoxItem = cboReportingMark.SelectedItem
                    WhereClause = WhereClause & If(WhereClause.Length = 0, "", " AND ") & "(RS.ReportingMarkID = " & ComboListBoxItem.ItemValue.ToString & ")"
                End If

                If cboRollingStockType.SelectedIndex > 0 Then
                    ComboListBoxItem = cboRollingStockType.SelectedItem
                    WhereClause = WhereClause & If(WhereClause.Length = 0, "", " AND ") & "(RS.RollingStockTypeID = " & ComboListBoxItem.ItemValue.ToString & ")"
                End If

                If cboYardLocation.SelectedIndex > 0 Then
                    ComboListBoxItem = cboYardLocation.SelectedItem
                    WhereClause = WhereClause & If(WhereClause.Length = 0, "", " AND ") & "(RS.YardLocationID = " & ComboListBoxItem.ItemValue.ToString & ")"
                End If

                If cboSoldStatus.SelectedIndex > 0 Then
                    ComboListBoxItem = cboSoldStatus.SelectedItem
                    WhereClause = WhereClause & If(WhereClause.Length = 0, "", " AND ") & "(" & If(ComboListBoxItem.ItemValue = 1, "NOT ", "") & "RS.Sold)"
                End If

                If WhereClause.Length > 0 Then
                    ' The trailing space lets "ORDER BY" be appended directly.
                    WhereClause = "WHERE " & WhereClause & " "
                End If

                ' Outer joins keep rolling stock rows whose lookup IDs have no match, and their
                ' names come back null, which the sub-item code turns into empty text. Jet
                ' requires the nested parentheses when joining more than two tables.
                SQLString = "SELECT RS.RollingStockID, RS.RoadNumber, RS.Notes, RM.ReportingMarkName, RST.RollingStockTypeName, YL.YardLocationName FROM ((RollingStock AS RS LEFT OUTER JOIN ReportingMark AS RM ON RS.ReportingMarkID = RM.ReportingMarkID) LEFT OUTER JOIN RollingStockType AS RST ON RS.RollingStockTypeID = RST.RollingStockTypeID) " & "LEFT OUTER JOIN YardLocation AS YL ON RS.YardLocationID = YL.YardLocationID " & WhereClause & "ORDER BY " & SortField & " " & SortDirection

                ' Adds tie-breaking keys in the same direction as the main sort. For example, Yard
                ' Loc. DESC becomes "ORDER BY YL.YardLocationName DESC, RM.ReportingMarkName DESC,
                ' RS.RoadNumber DESC". ID and Notes get no extra keys.
                Select Case SortField
                    Case "RS.RollingStockID", "RS.Notes"
                    Case "RM.ReportingMarkName"
                        SQLString = SQLString & ", RS.RoadNumber " & SortDirection
                    Case "RS.RoadNumber"
                        SQLString = SQLString & ", RM.ReportingMarkName " & SortDirection
                    Case "RST.RollingStockTypeName", "YL.YardLocationName"
                        SQLString = SQLString & ", RM.ReportingMarkName " & SortDirection & ", RS.RoadNumber " & SortDirection
                    Case Else
                End Select

                DA = New OleDbDataAdapter(SQLString, AppSpecific.cn)

                DA.Fill(Table)

                Count = Table.Rows.Count

                ' Red flags an empty result. The text pluralises, so 1 gives "1 record found" and
                ' 0 gives "0 records found".
                lblStatus.ForeColor = If(Count = 0, Color.Red, Color.Green)
                lblStatus.Text = Count.ToString & " record" & If(Count = 1, "", "s") & " found"

                For I = 0 To Count - 1

                    Row = Table.Rows(I)
                    ListViewItem = New ListViewItem

                    ' Text, Name and Tag all hold the RollingStockID as text. Tag is what
                    ' reselection and editing read.
                    With ListViewItem
                        .Text = Row("RollingStockID")
                        .Name = .Text
                        .Tag = .Text
                        .BackColor = AppSpecific.ListViewBackColor
                    End With

                    lvwMain.Items.Add(ListViewItem)

                    ' Sub-items are added right after the item, in the column order set up in
                    ' Load, and nulls become empty text.
                    ControlHandling.AddListViewSubItem(lvwMain, TextHandling.EmptyStringIfNull(Row("ReportingMarkName")), "", False, False)
                    ControlHandling.AddListViewSubItem(lvwMain, TextHandling.EmptyStringIfNull(Row("RoadNumber")), "", False, False)
                    ControlHandling.AddListViewSubItem(lvwMain, TextHandling.EmptyStringIfNull(Row("RollingStockTypeName")), "", False, False)
                    ControlHandling.AddListViewSubItem(lvwMain, TextHandling.EmptyStringIfNull(Row("YardLocationName")), "", False, False)
                    ControlHandling.AddListViewSubItem(lvwMain, TextHandling.EmptyStringIfNull(Row("Notes")), "", False, False)

                Next I

                Row = Nothing
                Table.Dispose()
                Table = Nothing
                DA.Dispose()
                DA = Nothing

            End With

            ' A key from the edit dialog wins over the earlier selection. The empty branch leaves
            ' nothing selected when neither exists, and EnsureVisible runs only if a matching row
            ' was found.
            If NewItemKey = -1 Then
                If SelectedItemTagValue = -1 Then
                Else
                    AppSpecific.SelectListViewItemByTagValue(lvwMain, SelectedItemTagValue)
                    If lvwMain.SelectedIndices.Count > 0 Then
                        lvwMain.EnsureVisible(lvwMain.SelectedIndices.Item(0))
                    End If
                End If
            Else
                AppSpecific.SelectListViewItemByTagValue(lvwMain, NewItemKey)
                If lvwMain.SelectedIndices.Count > 0 Then
                    lvwMain.EnsureVisible(lvwMain.SelectedIndices.Item(0))
                End If
            End If

        Catch ex As Exception
            Miscellaneous.DisplayException(ex)
        Finally
            ' Runs even after an error, so the button states match the list and focus returns to
            ' it.
            SetControls()
            lvwMain.Select()
        End Try

    End Sub

    ''' <summary>
    ''' Loops over columns 0 to 5, so it expects at least six columns and six entries in
    ''' ColumnWidth.
    ''' </summary>
    Private Sub ResetColumnWidths()

        Dim I As Integer

        For I = 0 To 5
            lvwMain.Columns(I).Width = ColumnWidth(I)
        Next

    End Sub

    ''' <summary>
    ''' Used by the filter combos so their SelectedIndex changes during Load do not query early.
    ''' </summary>
    Private Sub RepopulateList()

        If LoadFinished Then
            PopulateList()
        End If

    End Sub

    ''' <summary>
    ''' Opens the shared list dialog modally for the named table and disposes it when it closes.
    ''' </summary>
    Private Sub OpenListForm(TableName As String)

        Dim Form As New frmList

        With Form
            .TableName = TableName
            .ShowDialog()
            .Dispose()
        End With

        Form = Nothing

    End Sub

End Class
