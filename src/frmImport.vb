' Loads rows from a workbook sheet, a CSV file or a pipe-delimited file into a ListView grid, lets
' the user map grid columns to rolling stock fields, and inserts one RollingStock record per
' non-blank row. Choosing a file resets the grid and every combo box. Text files are read at once,
' while workbook sheets are listed first and read only when one is picked in cboWorksheet. The
' import checks the selections with DataOK and CheckForConflicts, then runs every delete, lookup
' insert and RollingStock insert on one connection and transaction, committing only after the last
' row.
Option Explicit On
Option Strict On

Imports System.Data.OleDb
Imports System.IO

Public Class frmImport

#Region " Class-level declarations "

	''' <summary>
	''' Number of grid field columns and of mappable source columns; grid column i, subitem i and
	''' combo value i all refer to the same source field.
	''' </summary>
	Private Const ColumnCount As Integer = 256
	''' <summary>
	''' Set once in frmImport_Load and applied by both readers to the row-number cell of each grid
	''' row.
	''' </summary>
	Private ListViewItemBackColor As Color
	''' <summary>
	''' Holds the heading for columns 1 to ColumnCount, computed once in frmImport_Load and reused
	''' by InitializeListView and PopulateColumnComboBox; element 0 is never set.
	''' </summary>
	Private ExcelColumns(ColumnCount) As String
	''' <summary>
	''' Built by cmdSelectFile_Click for workbook files and reused by ReadExcelSheetNames and
	''' ReadExcelSheetData; the import itself writes through GetConnectionString instead.
	''' </summary>
	Private ConnectionString As String
	''' <summary>
	''' True only after the dialog returns OK with an xls, xlsx, csv or psv extension; DataOK
	''' refuses to import while it is False.
	''' </summary>
	Private FileSelected As Boolean = False
	''' <summary>
	''' Built in frmImport_Load and shown again by cmdHelp_Click.
	''' </summary>
	Private InfoMsg As String

#End Region

#Region " Properties "

	''' <summary>
	''' Used by DataOK; for text files the "does not apply" entry selected in cmdSelectFile_Click
	''' satisfies this check.
	''' </summary>
	Private ReadOnly Property WorksheetSelected As Boolean
		Get
			Return cboWorksheet.SelectedIndex > NoSelection
		End Get
	End Property

#End Region

#Region " Form-level Event Handlers "

	Private Sub frmImport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

		ListViewItemBackColor = Color.FromArgb(255, 208, 240, 240)
		lvwMain.Clear()
		FileSelected = False
		' Headings must exist before PopulateAllComboBoxes runs, because the column combo boxes
		' copy their display text from ExcelColumns.
		For i As Integer = 1 To ColumnCount
			ExcelColumns(i) = Miscellaneous.GetExcelColumnName(i)
		Next

		PopulateAllComboBoxes()

		InfoMsg = "This screen allows you to import your existing Rolling Stock data from any of several different file formats.  If you are importing from a Microsoft Excel (.xls or .xlsx) file, first select the file, then select the specific worksheet within that file.  In all cases, then review the file contents displayed in the grid to verify that the data has been read completely and accurately.  Finally, make the appropriate selections from the remaining drop-downs, and then click the Import Data button to begin the import." & _
			vbCrLf & vbCrLf & "In some cases, individual worksheet cells may not be read properly and will show up as blank in the grid.  If that happens, you can resolve the issue in either of these ways:" & _
			vbCrLf & "1. Edit the file by explicitly formatting the affected cells as Text, re-save the file, and then re-do the import." & _
			vbCrLf & "2. Re-save the file in either .csv or .psv format, and then re-do the import with that file.  To select a .csv or .psv file, you will need to change the drop-down at the lower right of the Open dialog box to whichever format (.csv or .psv) you are using." & _
			vbCrLf & vbCrLf & "Depending upon which version(s) of Microsoft Excel (if any) are installed on your machine, you MAY encounter errors or other issues when importing from .xls or .xlsx files.  If that happens, re-save the file in either .csv or .psv format, and then re-do the import with that file." & _
			vbCrLf & vbCrLf & "IMPORTANT:  If a previous import succeeded in adding records, select the ""Delete existing records"" option to remove all previously added records when re-doing the import; otherwise you may end up with duplicate records.  If the database includes records you want to keep (in addition to the previously imported records), first restore the database from the latest backup created BEFORE the previous import, then re-do the import."

		MsgBox(InfoMsg)

	End Sub

	''' <summary>
	''' Reads the chosen sheet for workbook files only; text files are already in the grid, so the
	''' csv and psv branch does nothing when cmdSelectFile_Click selects its "does not apply" entry.
	''' </summary>
	Private Sub cboWorksheet_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboWorksheet.SelectedIndexChanged

		If cboWorksheet.SelectedIndex > NoSelection Then
			Dim FileExt As String = Miscellaneous.GetFileNameExtension(lblImportFileSpec.Text).ToLower
			Select Case FileExt
				Case "xls", "xlsx"
					ReadExcelSheetData()
				Case "csv", "psv"
				Case Else
			End Select
		End If

	End Sub

	''' <summary>
	''' Clears the grid, worksheet list, column mappings and FileSelected before showing the dialog,
	''' so a cancelled or unsupported choice leaves the form with no file loaded.
	''' </summary>
	Private Sub cmdSelectFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectFile.Click

		Dim OFD As New OpenFileDialog

		Try
			lvwMain.Clear()
			cboWorksheet.Items.Clear()
			PopulateAllComboBoxes()
			FileSelected = False

			With OFD
				.InitialDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)
				.Filter = "Excel files (*.xls;*.xlsx)|*.xls;*.xlsx|CSV files (*.csv)|*.csv|PSV files (*.psv)|*.psv"
				.FilterIndex = 1
				.RestoreDirectory = True

				Select Case .ShowDialog
					Case DialogResult.OK
						FileSelected = True
						' ReadTextFile reads the path back from this label, so it must be set
						' before that reader runs.
						lblImportFileSpec.Text = .FileName
						Select Case Miscellaneous.GetFileNameExtension(.FileName).ToLower
							Case "xls", "xlsx"
								' HDR=NO makes the provider return the first sheet row as data;
								' header rows are skipped later through cboColumnHeaderRows
								' instead.
								ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & .FileName & ";Extended Properties='Excel 12.0 Xml;HDR=NO;'"
								ReadExcelSheetNames()
							Case "csv", "psv"
								' Selecting this entry keeps WorksheetSelected true for text
								' files; the change event it raises does nothing for these
								' extensions.
								cboWorksheet.Items.Add("~ does not apply to .csv or .psv files")
								cboWorksheet.SelectedIndex = 0
								ReadTextFile()
							Case Else
								FileSelected = False
								lblImportFileSpec.Text = ""
						End Select
					Case DialogResult.Cancel
						lblImportFileSpec.Text = ""
					Case Else
						lblImportFileSpec.Text = ""
				End Select
			End With

		Catch ex As Exception
			Call DisplayException(ex)
			MsgBox("Error reading the selected file.")
		End Try

		OFD.Dispose()
		OFD = Nothing

	End Sub

	''' <summary>
	''' Works in two passes over the grid: the first counts non-blank rows and lists rows missing a
	''' reporting mark or type without touching the database, the second writes them inside one
	''' transaction after the user confirms.
	''' </summary>
	Private Sub cmdImportData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImportData.Click

		' Grid rows are 1-based here; with 2 header rows StartingRow is 3, so rows 3 to ItemsCount
		' are used and row 3 reads lvwMain.Items(2).
		Dim StartingRow As Integer = ControlHandling.GetComboListBoxItemValue(cboColumnHeaderRows) + 1
		Dim ItemsCount As Integer = lvwMain.Items.Count
		Dim RowIndex As Integer
		' These combo values are grid column numbers, where 1 is the first source field (subitem
		' 1), because subitem 0 holds the row number.
		Dim ReportingMarkColumn As Integer = ControlHandling.GetComboListBoxItemValue(cboReportingMark)
		Dim RollingStockTypeColumn As Integer = ControlHandling.GetComboListBoxItemValue(cboRollingStockType)
		Dim MissingDataList As String = ""
		Dim ImportCount As Integer = 0
		Dim CountOfBlankRows As Integer
		Dim trn As OleDb.OleDbTransaction = Nothing
		Dim ErrString As String
		Dim cmd As New OleDbCommand

		Try
			If Not DataOK() Then Exit Try

			For RowIndex = StartingRow To ItemsCount
				If RowHasData(RowIndex) Then
					ImportCount += 1
					' The numbers collected match the Row # column, so a list of 4, 7 means grid
					' rows 4 and 7 lack one of the two required fields.
					If GetValue(RowIndex, ReportingMarkColumn).Length = 0 Or GetValue(RowIndex, RollingStockTypeColumn).Length = 0 Then
						MissingDataList &= If(MissingDataList.Length = 0, "", ", ") & RowIndex.ToString
					End If
				End If
			Next

			If MissingDataList.Length > 0 Then
				MsgBox("Reporting Mark (column " & Miscellaneous.GetExcelColumnName(ReportingMarkColumn) & ") and/or Rolling Stock Type (column " & Miscellaneous.GetExcelColumnName(RollingStockTypeColumn) & ") is missing in the row(s) listed below.  These fields are required.  Please enter the missing data, re-save the file, then attempt the import again." & vbCrLf & vbCrLf & MissingDataList)
				Exit Try
			End If

			If ImportCount > 0 Then
				' MissingDataList is reused from here on to hold the confirmation text.
				MissingDataList = "Rolling Stock import will use the following rules:" & vbCrLf & "1. Manfacturer, Reporting Mark, Rolling Stock Type And Scale items will be added to their respective lists as needed; for each item only the first 50 characters will be imported, with any excess characters discarded." & vbCrLf & "2. Only the first 10 characters of each Manufacturer Stock Number And Road Number item will be imported, with any excess characters discarded." & vbCrLf & "3. Only the first 255 characters of each Notes item will be imported, with any excess characters discarded."
				MissingDataList &= vbCrLf & vbCrLf & "OK to begin import of " & ImportCount.ToString & " row" & If(ImportCount = 1, "", "s") & "?"
				If MsgBox(MissingDataList, MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton2, "Confirm Import") = MsgBoxResult.Ok Then
					' The deletes, every lookup insert and every RollingStock insert share cn and
					' trn, so any exception before Commit undoes all of them through the rollback
					' in the Catch block.
					Using cn As New OleDb.OleDbConnection(GetConnectionString)
						cn.Open()
						trn = cn.BeginTransaction(IsolationLevel.Unspecified)
						cmd.Connection = cn
						cmd.Transaction = trn
						cmd.CommandType = CommandType.Text

						' SwitchlistItem is emptied before RollingStock, matching the warning from
						' chkDeleteExisting_CheckedChanged that related switch list items are
						' removed too.
						If chkDeleteExisting.Checked Then
							cmd.CommandText = "DELETE FROM SwitchlistItem"
							cmd.ExecuteNonQuery()
							cmd.CommandText = "DELETE FROM RollingStock"
							cmd.ExecuteNonQuery()
						End If

						For RowIndex = StartingRow To ItemsCount
							If RowHasData(RowIndex) Then

								' Handle Manufacturer
								Dim ManufacturerKey As Integer = -1
								' Index 0 is the "Do not import" entry of optional mappings; a key
								' left at -1 makes the INSERT store DBNull for that field.
								If cboManufacturer.SelectedIndex > 0 Then
									ErrString = ""
									If Not LookupItemProcessedOK("Manufacturer", GetValue(RowIndex, ControlHandling.GetComboListBoxItemValue(cboManufacturer)), ManufacturerKey, cn, trn, ErrString) Then Throw New Exception(ErrString)
								End If

								' Handle Manufacturer Stock Number
								Dim ManufacturerStockNumber As String = ""
								' Cut to 10 characters; an empty result is stored as DBNull below.
								If cboManufacturerStockNumber.SelectedIndex > 0 Then ManufacturerStockNumber = Strings.Left(GetValue(RowIndex, ControlHandling.GetComboListBoxItemValue(cboManufacturerStockNumber)), 10)

								' Handle Reporting Mark
								Dim ReportingMarkKey As Integer = -1
								If cboReportingMark.SelectedIndex > NoSelection Then
									ErrString = ""
									If Not LookupItemProcessedOK("ReportingMark", GetValue(RowIndex, ControlHandling.GetComboListBoxItemValue(cboReportingMark)), ReportingMarkKey, cn, trn, ErrString) Then Throw New Exception(ErrString)
								End If

								' Handle Road Number
								Dim RoadNumber As String = ""
								If cboRoadNumber.SelectedIndex > 0 Then RoadNumber = Strings.Left(GetValue(RowIndex, ControlHandling.GetComboListBoxItemValue(cboRoadNumber)), 10)

								' Handle Rolling Stock Type
								Dim RollingStockTypeKey As Integer = -1
								If cboRollingStockType.SelectedIndex > NoSelection Then
									ErrString = ""
									If Not LookupItemProcessedOK("RollingStockType", GetValue(RowIndex, ControlHandling.GetComboListBoxItemValue(cboRollingStockType)), RollingStockTypeKey, cn, trn, ErrString) Then Throw New Exception(ErrString)
								End If

								' Handle Scale
								Dim ScaleKey As Integer = -1
								If cboScale.SelectedIndex > 0 Then
									ErrString = ""
									If Not LookupItemProcessedOK("Scale", GetValue(RowIndex, ControlHandling.GetComboListBoxItemValue(cboScale)), ScaleKey, cn, trn, ErrString) Then Throw New Exception(ErrString)
								End If

								' Handle Notes
								Dim Notes As String = ""
								If cboNotes.SelectedIndex > 0 Then Notes = Strings.Left(GetValue(RowIndex, ControlHandling.GetComboListBoxItemValue(cboNotes)), MaximumTextLength)

								' Have all the values, add the record
								cmd.CommandText = "INSERT INTO RollingStock (ManufacturerID, ManufacturerStockNumber, ReportingMarkID, RoadNumber, RollingStockTypeID, ScaleID, Notes) VALUES (?, ?, ?, ?, ?, ?, ?)"
								' Cleared on every row because the same command object is reused
								' for each insert.
								cmd.Parameters.Clear()
								cmd.Parameters.AddWithValue("@ManufacturerID", If(ManufacturerKey = -1, DBNull.Value, CObj(ManufacturerKey)))
								cmd.Parameters.AddWithValue("@ManufacturerStockNumber", If(ManufacturerStockNumber = "", DBNull.Value, CObj(ManufacturerStockNumber)))
								cmd.Parameters.AddWithValue("@ReportingMarkID", If(ReportingMarkKey = -1, DBNull.Value, CObj(ReportingMarkKey)))
								cmd.Parameters.AddWithValue("@RoadNumber", If(RoadNumber = "", DBNull.Value, CObj(RoadNumber)))
								cmd.Parameters.AddWithValue("@RollingStockTypeID", If(RollingStockTypeKey = -1, DBNull.Value, CObj(RollingStockTypeKey)))
								cmd.Parameters.AddWithValue("@ScaleID", If(ScaleKey = -1, DBNull.Value, CObj(ScaleKey)))
								cmd.Parameters.AddWithValue("@Notes", If(Notes = "", DBNull.Value, CObj(Notes)))
								cmd.ExecuteNonQuery()


							End If
						Next

						' Commit happens once after all rows, so a failure on row 50 of 100 leaves
						' none of the rows imported.
						trn.Commit()
						MsgBox(ImportCount.ToString & " record" & If(ImportCount = 1, "", "s") & " successfully imported.")
					End Using
				Else
					MsgBox("Import cancelled.")
				End If
			Else
				' The header-row count is used here only to phrase the message.
				CountOfBlankRows = ControlHandling.GetComboListBoxItemValue(cboColumnHeaderRows)
				MsgBox("No non-blank rows " & If(CountOfBlankRows = 0, "", "following the header row" & If(CountOfBlankRows = 1, "", "s")) & "; nothing to import.")
			End If

		Catch ex As Exception
			' trn is still Nothing if the failure came before BeginTransaction; the inner Catch
			' swallows whatever the rollback throws so the original error is the one displayed.
			Try
				trn.Rollback()
			Catch ex2 As Exception
				'ignore it;
			End Try
			Call DisplayException(ex)
			MsgBox("Import failed due to run-time error.")
		End Try

		cmd.Dispose()
		cmd = Nothing

	End Sub

	Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Click

		MsgBox(InfoMsg)

	End Sub

	Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click

		Me.Close()

	End Sub

#End Region

#Region " Class-level Methods "

	''' <summary>
	''' Resolves one cell's text to a lookup-table key and returns False with ErrorMsg set only when
	''' the lookup or insert fails; blank text returns True and leaves ItemKey untouched, so the
	''' caller's -1 becomes DBNull.
	''' </summary>
	Private Function LookupItemProcessedOK(ByVal TableName As String, ByVal RawItemText As String, ByRef ItemKey As Integer, ByVal cn As OleDb.OleDbConnection, ByVal trn As OleDbTransaction, ByRef ErrorMsg As String) As Boolean

		Dim MyReturnValue As Boolean = True

		' Trimmed and cut to MaximumLookupNameLength before both the search and the insert, so a
		' longer cell matches an existing item with the same leading characters.
		Dim ItemText As String = Strings.Left(RawItemText.Trim, MaximumLookupNameLength)

		Try
			If ItemText.Length > 0 Then
				' A -1 result means no match; a new row is then added and its key written into
				' ItemKey.
				ItemKey = GetLookupTableID(TableName, ItemText, cn, trn)
				If ItemKey = -1 Then
					AddLookUpTableRecord(TableName, ItemText, cn, trn, ErrorMsg, ItemKey)
					If ErrorMsg <> "" Then MyReturnValue = False
				End If
			End If
		Catch ex As Exception
			MyReturnValue = False
			ErrorMsg = ex.Message
		End Try

		Return MyReturnValue

	End Function

	''' <summary>
	''' Derives column and table names from TableName, so "Scale" gives SELECT ScaleID FROM Scale
	''' WHERE ScaleName = ?; returns the key or -1, and errors are shown and also yield -1.
	''' </summary>
	Private Function GetLookupTableID(ByVal TableName As String, ByVal ItemText As String, ByVal cn As OleDb.OleDbConnection, ByVal trn As OleDbTransaction) As Integer

		Dim MyReturnValue As Integer = -1

		Dim sql As String = "SELECT " & TableName & "ID FROM " & TableName & " WHERE " & TableName & "Name  = ?"

		Try
			Dim cmd As New OleDbCommand(sql, cn)
			cmd.Transaction = trn
			cmd.Parameters.AddWithValue("@ItemText", ItemText)
			Dim rdr As OleDbDataReader = cmd.ExecuteReader
			' Only the first row returned is read, so if several rows share the name, that first
			' row supplies the key.
			If rdr.Read Then
				MyReturnValue = rdr.GetInt32(0)
			End If
			rdr.Close()
			rdr = Nothing
			cmd.Dispose()
			cmd = Nothing
		Catch ex As Exception
			Call DisplayException(ex)
		End Try

		Return MyReturnValue

	End Function

	Private Sub AddLookUpTableRecord(ByVal TableName As String, ByVal NameValue As String, ByVal cn As OleDb.OleDbConnection, ByVal trn As OleDb.OleDbTransaction, ByRef ErrorMsg As String, ByRef ItemKey As Integer)

		Dim sql As String = "INSERT INTO " & TableName & " (" & TableName & "Name, IsActive) VALUES (?, True)"

		Try
			Using cmd As New OleDbCommand(sql, cn)
				cmd.Transaction = trn
				cmd.CommandType = CommandType.Text
				cmd.Parameters.AddWithValue("@NameValue", NameValue)
				cmd.ExecuteNonQuery()
				cmd.Parameters.Clear()
				cmd.CommandText = "SELECT @@IDENTITY AS LastID"
				ItemKey = CInt(cmd.ExecuteScalar)
			End Using
		Catch ex As Exception
			' An error containing the duplicate-index text leaves ErrorMsg empty, so
			' LookupItemProcessedOK reports success with ItemKey unchanged; any other error is
			' passed back in ErrorMsg.
			If ex.Message.IndexOf("duplicate values in the index, primary key, or relationship.") > NotFound Then
				' ignore this error
			Else
				ErrorMsg = ex.Message
			End If
		End Try

	End Sub

	''' <summary>
	''' Reports whether any field cell of the 1-based grid row is non-blank after trimming; subitem
	''' 0, the row number, is not checked.
	''' </summary>
	Private Function RowHasData(ByVal Row As Integer) As Boolean

		Dim MyReturnValue As Boolean = False
		' Row is 1-based, so Items(Row - 1) is the grid row and LastItemIndex is its last subitem.
		Dim LastItemIndex As Integer = lvwMain.Items(Row - 1).SubItems.Count - 1

		Try
			For Column As Integer = 1 To LastItemIndex
				If GetValue(Row, Column).Length > 0 Then
					MyReturnValue = True
					Exit For
				End If
			Next
		Catch ex As Exception
			Call DisplayException(ex)
		End Try

		Return MyReturnValue

	End Function

	''' <summary>
	''' Returns the trimmed text of a 1-based row and subitem column, or an empty string when either
	''' is beyond what the row holds; a row read from three fields has subitems 0 to 3, so column 5
	''' gives "".
	''' </summary>
	Private Function GetValue(ByVal Row As Integer, ByVal Column As Integer) As String

		Dim MyReturnValue As String = ""

		Try
			With lvwMain
				If Not Row > .Items.Count Then
					If Not Column > (.Items(Row - 1).SubItems.Count - 1) Then
						MyReturnValue = .Items(Row - 1).SubItems(Column).Text.Trim
					End If
				End If
			End With
		Catch ex As Exception
			' ignore it;
		End Try

		Return MyReturnValue

	End Function

	''' <summary>
	''' Lists the workbook's tables from the OLE DB schema; URL keeps the raw TABLE_NAME for the
	''' later SELECT, while the display text drops dollar signs and quotes.
	''' </summary>
	Private Sub ReadExcelSheetNames()

		Try
			Dim i As Integer
			Dim Item As ComboListBoxItem

			Using cn As New OleDb.OleDbConnection(ConnectionString)
				cn.Open()
				Dim schemaTable As DataTable = cn.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, Nothing)
				cboWorksheet.Items.Clear()

				For i = 0 To schemaTable.Rows.Count - 1
					Item = New ComboListBoxItem
					Item.ItemValue = i
					Item.URL = schemaTable.Rows(i)("TABLE_NAME").ToString
					Item.DisplayValue = Item.URL.Replace("$", "").Replace("'", "")
					cboWorksheet.Items.Add(Item)
				Next
				cn.Close()
			End Using
		Catch ex As Exception
			Call DisplayException(ex)
		End Try

	End Sub

	''' <summary>
	''' Loads every row of the selected sheet into the grid, numbering grid rows from 1 and adding
	''' one subitem per DataTable column, with null cells becoming empty text.
	''' </summary>
	Private Sub ReadExcelSheetData()

		Try
			Dim rowCounter As Integer
			Dim columnCounter As Integer
			Dim Item As ComboListBoxItem

			InitializeListView()

			Using cn As New OleDbConnection(ConnectionString)

				' The connection string will always point to the same worksheet, so refer to the SelectedItem instead ...
				Item = DirectCast(cboWorksheet.SelectedItem, ComboListBoxItem)
				Using cmd As New OleDbCommand("SELECT * FROM [" & Item.URL & "]", cn)
					cmd.CommandType = CommandType.Text
					Using da As New OleDbDataAdapter(cmd)
						Using dt As New DataTable
							da.Fill(dt)
							Dim lvi As ListViewItem
							Dim dr As DataRow

							For rowCounter = 0 To dt.Rows.Count - 1
								lvi = New ListViewItem((rowCounter + 1).ToString)
								lvi.ForeColor = SystemColors.WindowText
								lvi.BackColor = ListViewItemBackColor
								' With this False, the colours set above apply only to the
								' row-number cell, and each subitem keeps its own style.
								lvi.UseItemStyleForSubItems = False
								lvwMain.Items.Add(lvi)
								dr = dt.Rows(rowCounter)
								For columnCounter = 0 To dr.ItemArray.Count - 1
									AddListViewSubItem(lvwMain, EmptyStringIfNull(dt.Rows(rowCounter)(columnCounter)).ToString.Trim)
								Next
							Next
						End Using
					End Using
				End Using

			End Using
		Catch ex As Exception
			Call DisplayException(ex)
			MsgBox("Error reading the selected file.")
		End Try

	End Sub

	''' <summary>
	''' Reads a csv or psv file with TextFieldParser into the grid, one grid row per record returned
	''' by ReadFields, numbered from 1, with one subitem per field.
	''' </summary>
	Private Sub ReadTextFile()

		Dim FileName As String = lblImportFileSpec.Text
		Dim CurrentLineCount As Integer = 0

		Try
			InitializeListView()

			Using fs As New Microsoft.VisualBasic.FileIO.TextFieldParser(FileName)
				fs.TextFieldType = FileIO.FieldType.Delimited

				' Any extension other than csv, which here means psv, uses the pipe character as
				' delimiter.
				fs.SetDelimiters(If(Miscellaneous.GetFileNameExtension(FileName).ToLower = "csv", ",", "|"))

				Dim CurrentLine() As String
				Dim lvi As ListViewItem

				While Not fs.EndOfData
					CurrentLineCount += 1
					CurrentLine = fs.ReadFields
					lvi = New ListViewItem(CurrentLineCount.ToString)
					lvi.ForeColor = SystemColors.WindowText
					lvi.BackColor = ListViewItemBackColor
					lvi.UseItemStyleForSubItems = False
					lvwMain.Items.Add(lvi)
					For i = CurrentLine.GetLowerBound(0) To CurrentLine.GetUpperBound(0)
						AddListViewSubItem(lvwMain, EmptyStringIfNull(CurrentLine(i)).ToString.Trim)
					Next
				End While
			End Using
		Catch ex As Exception
			Call DisplayException(ex)
			MsgBox("Error reading the selected file.")
		End Try

	End Sub

	''' <summary>
	''' Clears items and columns, then rebuilds the Row # column plus ColumnCount field columns, so
	''' grid column i lines up with subitem i and with combo value i.
	''' </summary>
	Private Sub InitializeListView()

		Try
			lvwMain.Clear()
			lvwMain.BackColor = Color.LightBlue
			AddListViewColumn(lvwMain, "Row #")
			lvwMain.Columns(0).Width = 50
			For i = 1 To ColumnCount
				AddListViewColumn(lvwMain, ExcelColumns(i))
				lvwMain.Columns(i).Width = 66
			Next
		Catch ex As Exception
			Call DisplayException(ex)
		End Try

	End Sub

	''' <summary>
	''' Clears all label highlights, then highlights and lists each problem: no file, no worksheet,
	''' any column combo left unselected, or any column used twice; returns True only when the list
	''' stays empty, otherwise shows it.
	''' </summary>
	Private Function DataOK() As Boolean

		Dim MsgList As String = ""

		Try
			For Each ctl As Control In Me.Controls
				If TypeOf ctl Is Label Then
					Dim lbl As Label = DirectCast(ctl, Label)
					lbl.BackColor = SystemColors.Control
				End If
			Next

			If Not FileSelected Then
				lblImportFile.BackColor = WarningBackColor
				AddText(MsgList, "You must select an Import File before starting the import.")
			End If

			If Not WorksheetSelected Then
				lblWorksheet.BackColor = WarningBackColor
				AddText(MsgList, "You must select a Worksheet before starting the import.")
			End If

			For Each ctl As Control In Me.Controls
				If TypeOf ctl Is ComboBox Then
					Select Case ctl.Name
						Case "cboWorksheet"
							'ignore it;
						Case Else
							Dim cbo As ComboBox = DirectCast(ctl, ComboBox)
							If cbo.SelectedIndex = NoSelection Then
								' Each combo's label is found by swapping cbo for lbl in its name,
								' so cboScale pairs with lblScale, and the label text without its
								' colon names the field in the message.
								Dim lbl As Label = DirectCast(Me.Controls(cbo.Name.Replace("cbo", "lbl")), Label)
								lbl.BackColor = WarningBackColor
								AddText(MsgList, "You must select a " & lbl.Text.Replace(":", "") & ".")
							End If
					End Select
				End If
			Next

			CheckForConflicts(MsgList)

		Catch ex As Exception
			Call DisplayException(ex)
			AddText(MsgList, "Error during data verification.")
		End Try

		If MsgList.Length = 0 Then
			Return True
		Else
			MsgBox(MsgList)
			Return False
		End If

	End Function

	''' <summary>
	''' Only warns; the deletion itself happens in cmdImportData_Click inside the import
	''' transaction.
	''' </summary>
	Private Sub chkDeleteExisting_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDeleteExisting.CheckedChanged

		Dim MsgString As String

		If chkDeleteExisting.Checked Then
			MsgString = "WARNING:  Selecting this option will cause all existing Rolling Stock records (and any related Switch List Item records) to be permanently deleted before the import is performed.  If you don't want to delete those records, uncheck the ""Delete existing records"" option before doing the import."
			MsgBox(MsgString)
		End If

	End Sub

	''' <summary>
	''' Collects the combos mapped to a real column into cbos from index 1, then compares every
	''' pair; if Road Number and Notes both pick column 3, both labels are highlighted and one
	''' message is added.
	''' </summary>
	Private Sub CheckForConflicts(ByRef Msg As String)

		'This procedure verifies that none of the selected import column values is used twice.

		Try
			Dim cbo As ComboBox
			Dim index As Integer
			Dim x As Integer
			Dim lbl1 As Label
			Dim lbl2 As Label
			Dim y As Integer
			' cbos(0) is created but never filled, so the pair loops start at 1.
			Dim cbos(-1) As ComboBox
			index = 0
			ReDim Preserve cbos(index)
			For Each ctl As Control In Me.Controls
				If TypeOf ctl Is ComboBox Then
					Select Case ctl.Name
						' The header-row combo is skipped because its values are row counts, not
						' column numbers.
						Case "cboWorksheet", "cboColumnHeaderRows"
							'ignore it;
						Case Else
							cbo = DirectCast(ctl, ComboBox)
							If cbo.SelectedIndex > NoSelection Then
								Dim li As ComboListBoxItem = DirectCast(cbo.SelectedItem, ComboListBoxItem)
								' "Do not import" entries have value 0, so any number of fields
								' may be left unmapped without a conflict.
								If li.ItemValue > 0 Then
									index += 1
									ReDim Preserve cbos(index)
									cbos(index) = cbo
								End If
							End If
					End Select
				End If
			Next

			For x = 1 To index - 1
				For y = x + 1 To index
					Dim li As ComboListBoxItem = DirectCast(cbos(x).SelectedItem, ComboListBoxItem)
					Dim val1 As Integer = li.ItemValue
					li = DirectCast(cbos(y).SelectedItem, ComboListBoxItem)
					Dim val2 As Integer = li.ItemValue
					If val1 = val2 Then
						lbl1 = DirectCast(Controls(cbos(x).Name.Replace("cbo", "lbl")), Label)
						lbl2 = DirectCast(Controls(cbos(y).Name.Replace("cbo", "lbl")), Label)
						lbl1.BackColor = WarningBackColor : lbl2.BackColor = WarningBackColor
						AddText(Msg, lbl1.Text.Replace(":", "") & " may not be the same as " & lbl2.Text.Replace(":", "") & ".")
					End If
				Next
			Next
		Catch ex As Exception
			Call DisplayException(ex)
		End Try

	End Sub

	''' <summary>
	''' Fills the header-row combo with counts 0 to 10, whose value sets StartingRow in
	''' cmdImportData_Click, then refills each column combo, which also drops any earlier selection.
	''' </summary>
	Private Sub PopulateAllComboBoxes()

		Try
			cboColumnHeaderRows.Items.Clear()
			For i As Integer = 0 To 10
				Dim Item As New ComboListBoxItem
				Item.ItemValue = i
				Select Case i
					Case 0
						Item.DisplayValue = "~ No header rows - all rows will be imported"
					Case 1
						Item.DisplayValue = "1 header row"
					Case Else
						Item.DisplayValue = i.ToString & " header rows"
				End Select
				cboColumnHeaderRows.Items.Add(Item)
			Next

			PopulateColumnComboBox(cboManufacturer)
			PopulateColumnComboBox(cboManufacturerStockNumber)
			PopulateColumnComboBox(cboReportingMark)
			PopulateColumnComboBox(cboRoadNumber)
			PopulateColumnComboBox(cboRollingStockType)
			PopulateColumnComboBox(cboScale)
			PopulateColumnComboBox(cboNotes)

		Catch ex As Exception
			Call DisplayException(ex)
		End Try

	End Sub

	''' <summary>
	''' Fills a column combo with values 1 to ColumnCount labelled from ExcelColumns; optional
	''' fields get a value-0 "Do not import" entry first.
	''' </summary>
	Private Sub PopulateColumnComboBox(ByVal cbo As ComboBox)

		Try
			cbo.Items.Clear()
			' Reporting Mark and Rolling Stock Type get no "Do not import" entry, which is why the
			' import checks SelectedIndex > NoSelection for them and > 0 for the rest.
			If cbo.Name <> "cboReportingMark" And cbo.Name <> "cboRollingStockType" Then
				Dim Item As New ComboListBoxItem
				Item.ItemValue = 0
				Item.DisplayValue = "~ Do not import"
				cbo.Items.Add(Item)
			End If

			For i As Integer = 1 To ColumnCount
				Dim Item As New ComboListBoxItem
				Item.ItemValue = i
				Item.DisplayValue = ExcelColumns(i)
				cbo.Items.Add(Item)
			Next
		Catch ex As Exception
			Call DisplayException(ex)
		End Try

	End Sub

#End Region

End Class
