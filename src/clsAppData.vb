''' <summary>
''' Builds or upgrades the application's Access database when it is constructed. A missing database
''' file is created and filled with tables, seed rows and metadata. An existing one below
''' AppSpecific.NewDBVersion is altered in place. Every helper sends its SQL through AppSpecific.cn,
''' and each command carries the shared transaction field.
''' </summary>
Public Class clsAppData
	''' <summary>
	''' Shared by every helper that builds a command. It is set only on the upgrade path in New and
	''' stays Nothing while CreateDB runs, so there each statement commits on its own. While a
	''' transaction is open on the connection, every command on it must carry that transaction or
	''' ADO.NET refuses to run it.
	''' </summary>
	Dim trn As OleDb.OleDbTransaction = Nothing
	''' <summary>
	''' Order of work: make the application folders, write the installation file once, then either
	''' upgrade the existing database or create a new one, and finally copy the licence text. All of
	''' it sits in one Try, so a failure at any step rolls back whatever transaction is open and
	''' skips the steps after it.
	''' </summary>
	Public Sub New()
		' ErrString is not used for errors here. It only carries the padded random number that is
		' written to the installation file.
		Dim ErrString As String, DBVersion As Integer
		Dim FieldTypeID As Integer
		Dim cmd As New OleDb.OleDbCommand, TableName As String, FieldList As String
		Dim DirInfo As IO.DirectoryInfo
		Dim FileInfoArray() As IO.FileInfo, FileInfo As IO.FileInfo
		' Derived by replacing every "Backups" in the backup path with "Backup". For example, a
		' path ending in "\Backups" becomes one ending in "\Backup". It is used further down to
		' find the older folder whose files are moved.
		Dim OldBackupDir As String = AppSpecific.GetBackupPath.Replace("Backups", "Backup")
		' added to support v2.0
		Try
			' These folders are created before anything below writes into them: the installation
			' file, the database, moved backups and logs.
			If Not IO.Directory.Exists(AppSpecific.GetAppDataPath) Then My.Computer.FileSystem.CreateDirectory(AppSpecific.GetAppDataPath)
			If Not IO.Directory.Exists(AppSpecific.GetBackupPath) Then My.Computer.FileSystem.CreateDirectory(AppSpecific.GetBackupPath)
			If Not IO.Directory.Exists(AppSpecific.GetLogFilePath) Then My.Computer.FileSystem.CreateDirectory(AppSpecific.GetLogFilePath)
			' The installation file is written only when it is missing, so its number stays fixed
			' after the first run.
			If Not IO.File.Exists(AppSpecific.GetInstallationFileSpec) Then
				' Randomize seeds Visual Basic's random generator from the system timer before the
				' number below is drawn.
				Randomize()
				' Left-pads the number to nine digits. Example: 42 gives "00000000" & "42" =
				' "0000000042", and Right(…, 9) gives "000000042". A nine-digit value such as
				' 123456789 comes through unchanged.
				ErrString = Right(StrDup(8, "0") & AppSpecific.GetRandom(0, 999999999).ToString, 9)
				AppSpecific.WriteTextFile(AppSpecific.GetInstallationFileSpec, ErrString, False)
				' The attributes are applied after the write, because a ReadOnly file could not be
				' written. The file is never rewritten later, since it is only produced when
				' missing.
				IO.File.SetAttributes(AppSpecific.GetInstallationFileSpec, IO.FileAttributes.ReadOnly Or IO.FileAttributes.Hidden Or IO.FileAttributes.System)
			End If
			'****************************************************************************
			'************************* Begin DB conversion code *************************
			'****************************************************************************
			If IO.File.Exists(AppSpecific.GetDBFileSpec) Then
				' AppSpecific.cn must be open before the version is read and before
				' BeginTransaction below is called on it.
				AppSpecific.OpenConnection()	' added to support v2.0
				' CType throws on a stored value that is not numeric. That lands in the Catch
				' while trn is still Nothing.
				DBVersion = CType(AppSpecific.GetSettingValue("DatabaseVersion"), Integer)
				' There is only one case, so a database already at or above NewDBVersion passes
				' through with no changes.
				Select Case DBVersion
					Case Is < AppSpecific.NewDBVersion
						' A single transaction covers the column additions, the metadata rows and
						' the settings updates. Commit happens only after the last of them
						' succeeds.
						trn = AppSpecific.cn.BeginTransaction(Data.IsolationLevel.Unspecified)
						' Looked up once, inside the transaction, and reused for the four
						' UserDefined columns added in the loop below.
						FieldTypeID = AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.TextSingleLine, trn)
						cmd.Connection = AppSpecific.cn
						cmd.Transaction = trn
						cmd.CommandType = Data.CommandType.Text
						' Only a version-1 database gets the schema work. Any other version below
						' NewDBVersion gets just the two settings updates that follow the If.
						If DBVersion = 1 Then
							' added to support v3.0
							For I As Int32 = 5 To 8
								cmd.CommandText = "ALTER TABLE RollingStock ADD COLUMN " & "UserDefined" & I.ToString & " Text(50)"
								cmd.ExecuteNonQuery()
								' AddFieldListRecord has no Try of its own, so a failure here goes
								' straight to the constructor's Catch and rolls back.
								AddFieldListRecord("RollingStock", "UserDefined" & I.ToString, FieldTypeID, I + 25, False, False, 50, "", "", "")
							Next I
							' Each lookup table must exist before the ALTER TABLE below can
							' reference its key column. Positions I + 33 give 34..41, matching
							' PopulateTable.
							For I As Int32 = 1 To 8
								TableName = "UserList" & I.ToString
								' The two-argument BuildTable creates the lookup table, registers
								' it in TableList and adds its FieldList rows, all under trn.
								' PopulateTable adds no seed rows for UserList names.
								BuildTable(TableName, AppSpecific.TableTypeEnum.Lookup)
								cmd.CommandText = "ALTER TABLE RollingStock ADD COLUMN " & TableName & "ID Long REFERENCES " & TableName & "(" & TableName & "ID)"
								cmd.ExecuteNonQuery()
								AddFieldListRecord("RollingStock", TableName & "ID", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.ComboBox, trn), I + 33, False, False, 255, "", "", "")
							Next I
							' Same definition and index as in BuildAllTables. PopulateTable's
							' LayoutVisit case passes trn, which is needed here because a
							' transaction is open.
							BuildTable("LayoutVisit", "LayoutID Long NOT NULL REFERENCES Layout (LayoutID), VisitDate Date NOT NULL, Comments Text(255)", AppSpecific.TableTypeEnum.Primary)
							BuildIndex("LayoutVisit", 1, "LayoutID ASC, VisitDate ASC", True)
							' update FieldSpecs for RollingStock in TableList:
							FieldList = AppSpecific.GetFieldSpecs("RollingStock", trn)
							FieldList &= ", UserDefined5 Text(50), UserDefined6 Text(50), UserDefined7 Text(50), UserDefined8 Text(50), " & _
							"UserList1ID Long REFERENCES UserList1 (UserList1ID), UserList2ID Long REFERENCES UserList2 (UserList2ID), " & _
							"UserList3ID Long REFERENCES UserList3 (UserList3ID), UserList4ID Long REFERENCES UserList4 (UserList4ID), " & _
							"UserList5ID Long REFERENCES UserList5 (UserList5ID), UserList6ID Long REFERENCES UserList6 (UserList6ID), " & _
							"UserList7ID Long REFERENCES UserList7 (UserList7ID), UserList8ID Long REFERENCES UserList8 (UserList8ID)"
							' The whole spec sits inside single quotes in the SQL. It works only
							' because the spec text contains no apostrophes.
							cmd.CommandText = "UPDATE TableList SET FieldSpecs = '" & FieldList & "' WHERE TableListID = " & AppSpecific.GetTableListID("RollingStock", trn).ToString
							cmd.ExecuteNonQuery()
							' move backups to new directory
							If IO.Directory.Exists(OldBackupDir) Then
								' if old backup directory exists, move all files to new directory, then delete old directory
								DirInfo = New System.IO.DirectoryInfo(OldBackupDir)
								' Only files are collected. Subfolders are not moved, and
								' Directory.Delete without the recursive flag throws if the folder
								' still holds anything.
								FileInfoArray = DirInfo.GetFiles()
								For Each FileInfo In FileInfoArray
									' File.Move throws when a file of the same name already exists
									' in the new folder, which sends control to the Catch. Files
									' already moved stay moved, because the file system is not
									' part of the database transaction.
									IO.File.Move(FileInfo.FullName, AppSpecific.MakeFileSpec(AppSpecific.GetBackupPath, FileInfo.Name))
								Next
								IO.Directory.Delete(OldBackupDir)
							End If
							' fix Walters spelling
							cmd.CommandText = "UPDATE Manufacturer SET ManufacturerName = 'Walthers' WHERE (ManufacturerID = 5) AND (ManufacturerName = 'Walters')"
							cmd.ExecuteNonQuery()
						End If
						' The version is written as NewDBVersion whatever the starting version
						' was, so the conversion runs once and later starts skip it.
						cmd.CommandText = "UPDATE Setting Set SettingValue = '" & AppSpecific.NewDBVersion.ToString & "' WHERE SettingName = 'DatabaseVersion'"
						cmd.ExecuteNonQuery()
						' Every upgrade resets the stored acceptance flag to the text 'False'.
						cmd.CommandText = "UPDATE Setting Set SettingValue = 'False' WHERE SettingName = 'LicenseAccepted'"
						cmd.ExecuteNonQuery()
						' Commit comes before Dispose. The field still refers to the disposed
						' object until it is cleared after the Try.
						trn.Commit()
						trn.Dispose()
				End Select
			Else
				' The message is shown before CreateDB, and CreateDB runs with trn Nothing, so
				' nothing on that path is wrapped in a transaction.
				MsgBox("Database not found - new database will be created.")
				CreateDB()
			End If
			' The licence agreement ships beside the program; the licence screens read it from here.
			If Not IO.File.Exists(AppSpecific.GetLicenseTextFileSpec) Then My.Computer.FileSystem.CopyFile(AppSpecific.MakeFileSpec(IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly.Location), AppSpecific.LicenseTextFileName), AppSpecific.GetLicenseTextFileSpec)
		Catch ex As Exception
			' The inner Try absorbs a second failure. trn is Nothing when the error came before
			' BeginTransaction or on the create path, and Rollback on an already committed
			' transaction also throws. Either exception is swallowed so the original one can still
			' be shown.
			Try
				trn.Rollback()
				trn.Dispose()
			Catch ex2 As Exception
			End Try
			DisplayException(ex)
		End Try
		' Cleanup runs on every path, after success or after the Catch. It leaves trn as Nothing
		' for any later helper calls on this instance.
		trn = Nothing
		cmd.Dispose()
		cmd = Nothing
	End Sub
	''' <summary>
	''' Creates an empty database file through ADOX from the application connection string. It opens
	''' the connection AppSpecific keeps, then builds every table, seed row and metadata row with no
	''' transaction.
	''' </summary>
	Private Sub CreateDB()
		Dim cat As ADOX.Catalog = New ADOX.Catalog
		Try
			cat.Create(AppSpecific.GetConnectionString)
			' The connection ADOX opened for Create is released before the catalog itself. After
			' that, only the connection opened by AppSpecific.OpenConnection works with the new
			' file.
			System.Runtime.InteropServices.Marshal.FinalReleaseComObject(cat.ActiveConnection)
			System.Runtime.InteropServices.Marshal.FinalReleaseComObject(cat)
			cat = Nothing
			AppSpecific.OpenConnection()	' added to support v2.0
			' Errors from BuildAllTables mostly surface inside the individual helpers, each of
			' which shows the exception and returns normally.
			BuildAllTables()
		Catch ex As Exception
			DisplayException(ex)
		End Try
	End Sub
	''' <summary>
	''' With StandardPrimaryKey True, TableName &amp; AppSpecific.StandardKeyStub is joined directly
	''' in front of FieldSpecs. The stub must therefore supply the rest of the key column and its
	''' trailing separator. The REFERENCES clauses and FieldList rows elsewhere expect that column
	''' to be named TableName &amp; "ID".
	''' </summary>
	Private Sub CreateTable(ByVal TableName As String, ByVal FieldSpecs As String, Optional ByVal StandardPrimaryKey As Boolean = True)
		Dim SqlText As String = "CREATE TABLE " & TableName & " (" & If(StandardPrimaryKey, TableName & AppSpecific.StandardKeyStub, "") & FieldSpecs & ")"
		Dim cmd As New OleDb.OleDbCommand(SqlText, AppSpecific.cn)
		' A failure is shown and swallowed rather than rethrown, so the caller carries on with its
		' next step even though the table was not created.
		Try
			cmd.Transaction = trn
			cmd.ExecuteNonQuery()
			cmd.Dispose()
			cmd = Nothing
		Catch ex As Exception
			DisplayException(ex)
		End Try
	End Sub
	''' <summary>
	''' ValueList is inserted as raw SQL. Text values must bring their own single quotes and doubled
	''' apostrophes, and the count and order of values must match FieldList.
	''' </summary>
	Private Sub AddRecord(ByVal TableName As String, ByVal FieldList As String, ByVal ValueList As String)
		Dim SqlText As String = "INSERT INTO " & TableName & " (" & FieldList & ") VALUES (" & ValueList & ")"
		Dim cmd As New OleDb.OleDbCommand(SqlText, AppSpecific.cn)
		Try
			cmd.Transaction = trn
			cmd.ExecuteNonQuery()
			cmd.Dispose()
			cmd = Nothing
		Catch ex As Exception
			DisplayException(ex)
		End Try
	End Sub
	''' <summary>
	''' Example: ("Color", "Red", True) gives INSERT INTO Color (ColorName, IsActive) VALUES ('Red',
	''' True). The Boolean becomes "True" or "False" in the concatenation. NameValue goes between
	''' single quotes as is, so it must not contain an unescaped apostrophe.
	''' </summary>
	Private Sub AddLUTableRecord(ByVal TableName As String, ByVal NameValue As String, Optional ByVal IsActive As Boolean = True)
		Dim SqlText As String = "INSERT INTO " & TableName & " (" & TableName & "Name, IsActive) VALUES ('" & NameValue & "', " & IsActive & ")"
		Dim cmd As New OleDb.OleDbCommand(SqlText, AppSpecific.cn)
		Try
			cmd.Transaction = trn
			cmd.ExecuteNonQuery()
			cmd.Dispose()
			cmd = Nothing
		Catch ex As Exception
			DisplayException(ex)
		End Try
	End Sub
	''' <summary>
	''' Builds the label stored in FieldList.DisplayName. It starts from
	''' AppSpecific.AddDisplaySpaces and then strips "ID" for every field type except SysID and
	''' SysText.
	''' </summary>
	Private Function CreateDisplayName(ByVal FieldName As String, ByVal FieldTypeID As Integer) As String
		CreateDisplayName = AppSpecific.AddDisplaySpaces(FieldName)

		' For SysID and SysText fields the text is kept. For all others every "ID" is removed, not
		' only a trailing one, and the result is trimmed.
		Select Case FieldTypeID
			' This case is empty on purpose. Key columns and SysText references keep the "ID" text
			' in their labels.
			Case AppSpecific.FieldTypeEnum.SysID, AppSpecific.FieldTypeEnum.SysText
			Case Else
				' Example: if AddDisplaySpaces returned "Reporting Mark ID", the Replace gives
				' "Reporting Mark " and Trim gives "Reporting Mark".
				CreateDisplayName = CreateDisplayName.Replace("ID", "").Trim
		End Select
		' The test runs after the "ID" removal, so it catches the label produced for "DCCStatusID"
		' whenever AddDisplaySpaces leaves that run of capitals unsplit.
		If CreateDisplayName = "DCCStatus" Then CreateDisplayName = "DCC Status"
	End Function
	''' <summary>
	''' Writes one metadata row describing a column. It has no Try, so errors go to whichever caller
	''' catches them: the constructor during an upgrade, or BuildTable when building a new database.
	''' </summary>
	Private Sub AddFieldListRecord(ByVal TableName As String, ByVal FieldName As String, ByVal FieldTypeID As Integer, ByVal FieldPosition As Integer,
			ByVal IsVisible As Boolean, ByVal IsRequired As Boolean, ByVal MaximumTextLength As String, ByVal DefaultValue As String, ByVal MinimumValue As String, ByVal MaximumValue As String)
		' The column list comes from FieldList's own stored spec. The values must follow its
		' order: TableListID, FieldName, DisplayName, FieldTypeID, FieldPosition, IsVisible,
		' IsRequired, MaximumTextLength, DefaultValue, MinimumValue, MaximumValue. Both TableList
		' lookups need rows already present for "FieldList" and for TableName.
		Dim SqlText As String = "INSERT INTO FieldList (" & AppSpecific.GetFieldList(AppSpecific.GetFieldSpecs("FieldList", trn)) & ") VALUES (" &
				AppSpecific.GetTableListID(TableName, trn) & ", '" & FieldName & "', '" & CreateDisplayName(FieldName, FieldTypeID) & "', " &
				FieldTypeID & ", " & FieldPosition & ", " & IsVisible & ", " & IsRequired & ", " & MaximumTextLength & ", '" & DefaultValue & "', '" &
				MinimumValue & "', '" & MaximumValue & "')"
		Dim cmd As New OleDb.OleDbCommand(SqlText, AppSpecific.cn)
		cmd.Transaction = trn
		cmd.ExecuteNonQuery()
		cmd.Dispose()
		cmd = Nothing
	End Sub
	''' <summary>
	''' The name is built from the table and sequence number. Example: ("RollingStock", 1,
	''' "ReportingMarkID ASC", False) gives CREATE INDEX IX_RollingStock_1 ON RollingStock
	''' (ReportingMarkID ASC). A sequence number must not repeat within a table.
	''' </summary>
	Private Sub BuildIndex(ByVal TableName As String, ByVal IndexSequence As Integer, ByVal ColumnSpec As String, ByVal UniqueIndex As Boolean)
		Dim SqlText As String = "CREATE " & If(UniqueIndex, "UNIQUE ", "") & "INDEX IX_" & TableName & "_" & IndexSequence.ToString & " ON " & TableName & " (" & ColumnSpec & ")"
		Dim cmd As New OleDb.OleDbCommand(SqlText, AppSpecific.cn)
		Try
			cmd.Transaction = trn
			cmd.ExecuteNonQuery()
			cmd.Dispose()
			cmd = Nothing
		Catch ex As Exception
			DisplayException(ex)
		End Try
	End Sub
	''' <summary>
	''' The order is a dependency order. TableList comes first because every later table is
	''' registered in it, and FieldType comes next because each FieldList row looks up a field type.
	''' Every referenced table is built before any table whose REFERENCES clause names it. TableList
	''' and FieldType get no FieldList rows, since FieldList does not exist yet when they are built.
	''' </summary>
	Private Sub BuildAllTables()
		BuildTable("TableList", "TableName Text(50) UNIQUE NOT NULL, TableTypeID Long, FieldSpecs Text", AppSpecific.TableTypeEnum.System)
		BuildTable("FieldType", "FieldTypeName Text(50) UNIQUE NOT NULL, DataTypeID Long, ControlTypeID Long", AppSpecific.TableTypeEnum.System)
		BuildTable("FieldList", "TableListID Long NOT NULL REFERENCES TableList (TableListID), FieldName Text(50) NOT NULL, DisplayName Text(50) NOT NULL, " &
				"FieldTypeID Long NOT NULL REFERENCES FieldType (FieldTypeID), FieldPosition Long NOT NULL, IsVisible YesNo, IsRequired YesNo, " &
				"MaximumTextLength Long, DefaultValue Text(20), MinimumValue Text(20), MaximumValue Text(20)", AppSpecific.TableTypeEnum.System)
		' The unique index allows only one metadata row per column of a table, so a second
		' AddFieldListRecord for the same pair fails.
		BuildIndex("FieldList", 1, "TableListID ASC, FieldName ASC", True)
		BuildTable("Color", AppSpecific.TableTypeEnum.Lookup)
		BuildTable("CouplerType", AppSpecific.TableTypeEnum.Lookup)
		BuildTable("DCCStatus", AppSpecific.TableTypeEnum.Lookup)
		BuildTable("Manufacturer", AppSpecific.TableTypeEnum.Lookup)
		BuildTable("MonthText", AppSpecific.TableTypeEnum.Lookup)
		BuildTable("Packaging", AppSpecific.TableTypeEnum.Lookup)
		BuildTable("Publication", AppSpecific.TableTypeEnum.Lookup)
		BuildTable("ReportingMark", AppSpecific.TableTypeEnum.Lookup)
		BuildTable("Scale", AppSpecific.TableTypeEnum.Lookup)
		' added to support v3.0
		For I As Int32 = 1 To 8
			BuildTable("UserList" & I.ToString, AppSpecific.TableTypeEnum.Lookup)
		Next I
		' Article needs Publication and MonthText first. PopulateTable adds only FieldList rows
		' for it, with no seed data.
		BuildTable("Article", "Title Text(100) UNIQUE NOT NULL, Author Text(30), PublicationID Long NOT NULL REFERENCES Publication (PublicationID), " & _
		"PublicationMonthID Long REFERENCES MonthText (MonthTextID), PublicationYear Long, Pages Text(20), KeyWords Text(100)", AppSpecific.TableTypeEnum.Primary)
		' The three-argument BuildTable is used because this table's columns differ from the plain
		' name-and-IsActive shape. The two-argument overload refuses any type other than Lookup.
		BuildTable("RollingStockType", "RollingStockTypeName Text(50) UNIQUE NOT NULL, IsMotivePower YesNo, Length Long, IsActive YesNo", AppSpecific.TableTypeEnum.LookupSpecial)
		' added to support v2.0:
		BuildTable("YardLocation", "YardLocationName Text(50) UNIQUE NOT NULL, CarCapacity Long, UsableLengthInFeet Long", AppSpecific.TableTypeEnum.LookupSpecial)
		' The last UserDefined and UserList columns in this spec match the text the upgrade path
		' appends to TableList. Changing one without the other makes the stored specs differ
		' between new and upgraded databases.
		BuildTable("RollingStock", "ManufacturerID Long REFERENCES Manufacturer (ManufacturerID), ManufacturerStockNumber Text(10), ReportingMarkID Long REFERENCES ReportingMark (ReportingMarkID), " & _
				"RoadNumber Text(10), RollingStockTypeID Long REFERENCES RollingStockType (RollingStockTypeID), ScaleID Long REFERENCES Scale (ScaleID)," & _
				"YardLocationID Long REFERENCES YardLocation (YardLocationID), " & _
				" Color1ID Long REFERENCES Color (ColorID), Color2ID Long REFERENCES Color (ColorID), " & _
				"CouplerType1ID Long REFERENCES CouplerType (CouplerTypeID), CouplerType2ID Long REFERENCES CouplerType (CouplerTypeID), " & _
				"DCCStatusID Long REFERENCES DCCStatus (DCCStatusID), PackagingID Long REFERENCES Packaging (PackagingID), " & _
				"IncludedItems Text(50), PurchaseDate Date, PurchasePrice Currency, Sold YesNo, SoldDate Date, SoldPrice Currency, DummyUnit YesNo, " & _
				"LightedInterior YesNo, NeedsRepairOrAdjustment YesNo, ClubOrConventionCar YesNo, UserDefined1 Text(50), UserDefined2 Text(50), " & _
				"UserDefined3 Text(50), UserDefined4 Text(50), Notes Text(255), UserDefined5 Text(50), UserDefined6 Text(50), " & _
				"UserDefined7 Text(50), UserDefined8 Text(50), UserList1ID Long REFERENCES UserList1 (UserList1ID), UserList2ID Long REFERENCES UserList2 (UserList2ID), " & _
				"UserList3ID Long REFERENCES UserList3 (UserList3ID), UserList4ID Long REFERENCES UserList4 (UserList4ID), " & _
				"UserList5ID Long REFERENCES UserList5 (UserList5ID), UserList6ID Long REFERENCES UserList6 (UserList6ID), " & _
				"UserList7ID Long REFERENCES UserList7 (UserList7ID), UserList8ID Long REFERENCES UserList8 (UserList8ID)", AppSpecific.TableTypeEnum.Primary)
		BuildIndex("RollingStock", 1, "ReportingMarkID ASC", False)
		BuildIndex("RollingStock", 2, "RollingStockTypeID ASC", False)
		BuildIndex("RollingStock", 3, "YardLocationID ASC", False)
		BuildIndex("RollingStock", 4, "Sold ASC", False)
		BuildIndex("RollingStock", 5, "RoadNumber ASC", False)
		' PopulateTable's Setting case stops for user input, so database creation pauses here
		' until both names are entered.
		BuildTable("Setting", "SettingName Text(50) UNIQUE NOT NULL, SettingValue Text(100), IsReadOnly YesNo", AppSpecific.TableTypeEnum.Primary)
		' added to support v2.0:
		BuildTable("SwitchList", "SwitchListName Text(50) UNIQUE NOT NULL, PickUps Long, DropOffs Long, MaximumYards Long, Completed YesNo", AppSpecific.TableTypeEnum.Primary)
		BuildTable("SwitchListItem", "SwitchListID Long NOT NULL REFERENCES SwitchList (SwitchListID), RollingStockID Long NOT NULL REFERENCES RollingStock (RollingStockID), NewYardID Long NOT NULL REFERENCES YardLocation (YardLocationID), " &
				"Completed YesNo", AppSpecific.TableTypeEnum.Primary)
		' The unique index stops the same car from appearing twice in one switch list.
		BuildIndex("SwitchListItem", 1, "SwitchListID ASC, RollingStockID ASC", True)
		' Scale must exist first, and Layout must exist before LayoutVisit below.
		BuildTable("Layout", "OwnerName Text(50) UNIQUE NOT NULL, Address1 Text(50), Address2 Text(50), ScaleID Long REFERENCES Scale (ScaleID), Comments Text(255)", AppSpecific.TableTypeEnum.Primary)
		' added to support v3.0:
		BuildTable("LayoutVisit", "LayoutID Long NOT NULL REFERENCES Layout (LayoutID), VisitDate Date NOT NULL, Comments Text(255)", AppSpecific.TableTypeEnum.Primary)
		BuildIndex("LayoutVisit", 1, "LayoutID ASC, VisitDate ASC", True)
	End Sub
	''' <summary>
	''' Creates the table and registers its spec in TableList. It then leaves seed rows and
	''' FieldList rows to PopulateTable, which needs the registration already in place to look up
	''' the TableListID. The Try catches the exception PopulateTable throws for an unrecognised
	''' name, so that error is shown rather than passed on.
	''' </summary>
	Private Sub BuildTable(ByVal TableName As String, ByVal FieldSpecs As String, ByVal TableTypeID As AppSpecific.TableTypeEnum)
		' The column list is derived once from FieldSpecs and reused by PopulateTable for its
		' plain inserts. Values passed there must follow the spec's column order, with the key
		' column left out.
		Dim FieldList As String = AppSpecific.GetFieldList(FieldSpecs)
		Try
			CreateTable(TableName, FieldSpecs)
			' FieldSpecs is stored between single quotes, so a spec containing an apostrophe would
			' break this insert.
			AddRecord("TableList", "TableName, TableTypeID, FieldSpecs", "'" & TableName & "', " & CInt(TableTypeID) & ", '" & FieldSpecs & "'")
			PopulateTable(TableName, FieldList)
		Catch ex As Exception
			DisplayException(ex)
		End Try
	End Sub
	''' <summary>
	''' Shortcut for plain lookup tables. Example: "Color" gives the spec "ColorName Text(50) UNIQUE
	''' NOT NULL, IsActive YesNo", followed by three FieldList rows at positions 1..3. It has no
	''' Try, so its Throw and any helper failure reach the caller.
	''' </summary>
	Private Sub BuildTable(ByVal TableName As String, ByVal TableTypeID As AppSpecific.TableTypeEnum)
		Dim FieldSpecs As String = TableName & "Name Text(50) UNIQUE NOT NULL, " & "IsActive YesNo"
		Dim FieldList As String = AppSpecific.GetFieldList(FieldSpecs)
		If TableTypeID = AppSpecific.TableTypeEnum.Lookup Then
			CreateTable(TableName, FieldSpecs)
			AddRecord("TableList", "TableName, TableTypeID, FieldSpecs", "'" & TableName & "', " & CInt(TableTypeID) & ", '" & FieldSpecs & "'")
			PopulateTable(TableName, FieldList)
			' The key row uses SysID so its label keeps "ID". Passing trn lets this run both
			' inside the upgrade transaction and with Nothing during creation.
			AddFieldListRecord(TableName, TableName & "ID", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.SysID, trn), 1, True, True, 255, "", "", "")
			AddFieldListRecord(TableName, TableName & "Name", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.TextSingleLine, trn), 2, True, True, 50, "", "", "")
			' The default for IsActive is the Boolean True, stored as the text "True".
			AddFieldListRecord(TableName, "IsActive", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.CheckBox, trn), 3, True, False, 255, True, "", "")
		Else
			Throw New Exception("BuildTable() cannot be called with two arguments unless TableTypeID = TableTypeEnum.Lookup.")
		End If
	End Sub
	''' <summary>
	''' Selects the seed rows and FieldList rows for one table by its exact name. Any table built
	''' through the three-argument BuildTable needs a case here, or Case Else throws.
	''' </summary>
	Private Sub PopulateTable(ByVal TableName As String, ByVal FieldList As String)
		Select Case TableName
			' BuildTable has already inserted TableList's own registration row before calling
			' here.
			Case "TableList"        ' already done elsewhere - see above
			' The name column gets the enum's name from ToString. The data type and control type
			' enums are concatenated with &, which writes their numeric values. Fourteen rows are
			' added.
			Case "FieldType"
				AddRecord(TableName, FieldList, "'" & AppSpecific.FieldTypeEnum.SysID.ToString & "', " & AppSpecific.DataTypeEnum.SysInt & ", " & AppSpecific.ControlTypeEnum.TextBox)
				AddRecord(TableName, FieldList, "'" & AppSpecific.FieldTypeEnum.SysText.ToString & "', " & AppSpecific.DataTypeEnum.SysString & ", " & AppSpecific.ControlTypeEnum.TextBox)
				AddRecord(TableName, FieldList, "'" & AppSpecific.FieldTypeEnum.SysDate.ToString & "', " & AppSpecific.DataTypeEnum.SysDate & ", " & AppSpecific.ControlTypeEnum.TextBox)
				AddRecord(TableName, FieldList, "'" & AppSpecific.FieldTypeEnum.TextSingleLine.ToString & "', " & AppSpecific.DataTypeEnum.SysString & ", " & AppSpecific.ControlTypeEnum.TextBox)
				AddRecord(TableName, FieldList, "'" & AppSpecific.FieldTypeEnum.TextMultiLine.ToString & "', " & AppSpecific.DataTypeEnum.SysString & ", " & AppSpecific.ControlTypeEnum.TextBoxMultiLine)
				AddRecord(TableName, FieldList, "'" & AppSpecific.FieldTypeEnum.TextInt.ToString & "', " & AppSpecific.DataTypeEnum.SysInt & ", " & AppSpecific.ControlTypeEnum.TextBox)
				AddRecord(TableName, FieldList, "'" & AppSpecific.FieldTypeEnum.TextSingle.ToString & "', " & AppSpecific.DataTypeEnum.SysSingle & ", " & AppSpecific.ControlTypeEnum.TextBox)
				AddRecord(TableName, FieldList, "'" & AppSpecific.FieldTypeEnum.TextDouble.ToString & "', " & AppSpecific.DataTypeEnum.SysDouble & ", " & AppSpecific.ControlTypeEnum.TextBox)
				AddRecord(TableName, FieldList, "'" & AppSpecific.FieldTypeEnum.TextCurrency.ToString & "', " & AppSpecific.DataTypeEnum.SysCurrency & ", " & AppSpecific.ControlTypeEnum.TextBox)
				AddRecord(TableName, FieldList, "'" & AppSpecific.FieldTypeEnum.TextDate.ToString & "', " & AppSpecific.DataTypeEnum.SysDate & ", " & AppSpecific.ControlTypeEnum.TextBox)
				AddRecord(TableName, FieldList, "'" & AppSpecific.FieldTypeEnum.DatePicker.ToString & "', " & AppSpecific.DataTypeEnum.SysDate & ", " & AppSpecific.ControlTypeEnum.DateTimePicker)
				AddRecord(TableName, FieldList, "'" & AppSpecific.FieldTypeEnum.ComboBox.ToString & "', " & AppSpecific.DataTypeEnum.SysInt & ", " & AppSpecific.ControlTypeEnum.ComboBox)
				AddRecord(TableName, FieldList, "'" & AppSpecific.FieldTypeEnum.ListBox.ToString & "', " & AppSpecific.DataTypeEnum.SysInt & ", " & AppSpecific.ControlTypeEnum.ListBox)
				AddRecord(TableName, FieldList, "'" & AppSpecific.FieldTypeEnum.CheckBox.ToString & "', " & AppSpecific.DataTypeEnum.SysBoolean & ", " & AppSpecific.ControlTypeEnum.CheckBox)
			Case "FieldList"
				' These cases pass Nothing rather than trn. They are reached only from
				' BuildAllTables, where trn is Nothing anyway.
				AddFieldListRecord(TableName, "FieldListID", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.SysID, Nothing), 1, True, True, 255, "", "", "")
				AddFieldListRecord(TableName, "TableListID", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.SysID, Nothing), 2, True, True, 255, "", "", "")
				AddFieldListRecord(TableName, "FieldName", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.SysText, Nothing), 3, True, True, 50, "", "", "")
				AddFieldListRecord(TableName, "DisplayName", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.TextSingleLine, Nothing), 4, True, True, 50, "", "", "")
				AddFieldListRecord(TableName, "FieldTypeID", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.ComboBox, Nothing), 5, True, True, 255, "", "", "")
				' The minimum of 1 is stored as the text '1', like every Minimum and MaximumValue.
				AddFieldListRecord(TableName, "FieldPosition", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.TextInt, Nothing), 6, True, True, 10, "", 1, "")
				AddFieldListRecord(TableName, "IsVisible", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.CheckBox, Nothing), 7, True, False, 255, "", "", "")
				AddFieldListRecord(TableName, "IsRequired", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.CheckBox, Nothing), 8, True, False, 255, "", "", "")
				AddFieldListRecord(TableName, "MaximumTextLength", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.TextInt, Nothing), 9, True, False, 20, "", 1, "")
				AddFieldListRecord(TableName, "DefaultValue", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.TextSingleLine, Nothing), 10, True, False, 20, "", "", "")
				AddFieldListRecord(TableName, "MinimumValue", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.TextSingleLine, Nothing), 11, True, False, 20, "", "", "")
				AddFieldListRecord(TableName, "MaximumValue", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.TextSingleLine, Nothing), 12, True, False, 20, "", "", "")
			' All seeded lookup rows are inserted as active. Names go into quoted SQL, which is
			' why none of them contains an apostrophe.
			Case "Color"
				AddLUTableRecord(TableName, "Red", True)
				AddLUTableRecord(TableName, "Red (Tuscan)", True)
				AddLUTableRecord(TableName, "Orange", True)
				AddLUTableRecord(TableName, "Yellow", True)
				AddLUTableRecord(TableName, "Green", True)
				AddLUTableRecord(TableName, "Green (Brunswick)", True)
				AddLUTableRecord(TableName, "Blue", True)
				AddLUTableRecord(TableName, "Blue (Conrail)", True)
				AddLUTableRecord(TableName, "Blue (Light)", True)
				AddLUTableRecord(TableName, "Purple", True)
				AddLUTableRecord(TableName, "White", True)
				AddLUTableRecord(TableName, "Black", True)
				AddLUTableRecord(TableName, "Gray", True)
				AddLUTableRecord(TableName, "Turquoise", True)
				AddLUTableRecord(TableName, "Stainless/Aluminum", True)
				AddLUTableRecord(TableName, "Gold", True)
				AddLUTableRecord(TableName, "Silver", True)
				AddLUTableRecord(TableName, "Maroon", True)
				AddLUTableRecord(TableName, "Brown", True)
				AddLUTableRecord(TableName, "Red & Blue Stripes", True)
				AddLUTableRecord(TableName, "Red, White & Blue", True)
				AddLUTableRecord(TableName, "White & Blue", True)
				AddLUTableRecord(TableName, "Multiple Colors", True)
			Case "CouplerType"
				AddLUTableRecord(TableName, "Rapido", True)
				AddLUTableRecord(TableName, "Knuckle (plain)", True)
				AddLUTableRecord(TableName, "Knuckle (w/ uncoupling pin)", True)
				AddLUTableRecord(TableName, "Broken", True)
				AddLUTableRecord(TableName, "None", True)
				AddLUTableRecord(TableName, "McHenry Knuckle (w/ uncoupling pin & spring)", True)
				AddLUTableRecord(TableName, "Drawbar connection", True)
				AddLUTableRecord(TableName, "Z scale knuckle (w/ uncoupling pin)", True)
			Case "DCCStatus"
				AddLUTableRecord(TableName, "DC Only", True)
				AddLUTableRecord(TableName, "DCC Ready", True)
				AddLUTableRecord(TableName, "DCC Installed", True)
				AddLUTableRecord(TableName, "[unknown]", True)
				AddLUTableRecord(TableName, "[n/a]", True)
			Case "Manufacturer"
				AddLUTableRecord(TableName, "Atlas", True)
				AddLUTableRecord(TableName, "Athearn", True)
				AddLUTableRecord(TableName, "Bachmann", True)
				AddLUTableRecord(TableName, "Fox Valley Models", True)
				AddLUTableRecord(TableName, "Walthers", True)
				AddLUTableRecord(TableName, "Lima", True)
				AddLUTableRecord(TableName, "[unknown]", True)
				AddLUTableRecord(TableName, "Con-Cor", True)
				AddLUTableRecord(TableName, "Micro-Trains", True)
				AddLUTableRecord(TableName, "Kato", True)
				AddLUTableRecord(TableName, "Life Like", True)
				AddLUTableRecord(TableName, "Model Power", True)
				AddLUTableRecord(TableName, "E & C Shops", True)
				AddLUTableRecord(TableName, "InterMountain", True)
				AddLUTableRecord(TableName, "DeLuxe Innovations", True)
				AddLUTableRecord(TableName, "Freight Yard", True)
				AddLUTableRecord(TableName, "Roundhouse", True)
				' added to support v2.0:
				AddLUTableRecord(TableName, "AHM (Austria)", True)
				AddLUTableRecord(TableName, "Trix (Austria)", True)
				AddLUTableRecord(TableName, "Atlas (Austria)", True)
				AddLUTableRecord(TableName, "E-R Models (Roco - Austria)", True)
			Case "MonthText"
				AddLUTableRecord(TableName, "January", True)
				AddLUTableRecord(TableName, "February", True)
				AddLUTableRecord(TableName, "March", True)
				AddLUTableRecord(TableName, "April", True)
				AddLUTableRecord(TableName, "May", True)
				AddLUTableRecord(TableName, "June", True)
				AddLUTableRecord(TableName, "July", True)
				AddLUTableRecord(TableName, "August", True)
				AddLUTableRecord(TableName, "September", True)
				AddLUTableRecord(TableName, "October", True)
				AddLUTableRecord(TableName, "November", True)
				AddLUTableRecord(TableName, "December", True)
			Case "Packaging"
				AddLUTableRecord(TableName, "[none]", True)
				AddLUTableRecord(TableName, "Plastic Jewel Case", True)
				AddLUTableRecord(TableName, "Paper/Cardboard Box", True)
				AddLUTableRecord(TableName, "Plastic Jewel Case w/ Cardboard Sleeve", True)
			Case "Publication"
				' The first row's text comes from an AppSpecific member rather than a literal.
				AddLUTableRecord(TableName, AppSpecific.BookOrOtherOneTimePublicationText, True)
				AddLUTableRecord(TableName, "Classic Toy Trains", True)
				AddLUTableRecord(TableName, "Model Railroad Craftsman", True)
				AddLUTableRecord(TableName, "NMRA Magazine", True)
				AddLUTableRecord(TableName, "Scale Rails", True)
			Case "ReportingMark"
				' The first row's text comes from AppSpecific.UndecoratedText, with the reporting
				' marks following it.
				AddLUTableRecord(TableName, AppSpecific.UndecoratedText, True)
				AddLUTableRecord(TableName, "AMTK", True)
				AddLUTableRecord(TableName, "ATSF", True)
				AddLUTableRecord(TableName, "B&O", True)
				AddLUTableRecord(TableName, "BAR", True)
				AddLUTableRecord(TableName, "BN", True)
				AddLUTableRecord(TableName, "BNSF", True)
				AddLUTableRecord(TableName, "C&O", True)
				AddLUTableRecord(TableName, "CB&Q", True)
				AddLUTableRecord(TableName, "CN", True)
				AddLUTableRecord(TableName, "CNJ", True)
				AddLUTableRecord(TableName, "CP", True)
				AddLUTableRecord(TableName, "CR", True)
				AddLUTableRecord(TableName, "CSX", True)
				AddLUTableRecord(TableName, "D&H", True)
				AddLUTableRecord(TableName, "D&RGW", True)
				AddLUTableRecord(TableName, "EL", True)
				AddLUTableRecord(TableName, "FEC", True)
				AddLUTableRecord(TableName, "GN", True)
				AddLUTableRecord(TableName, "L&N", True)
				AddLUTableRecord(TableName, "LV", True)
				AddLUTableRecord(TableName, "NH", True)
				AddLUTableRecord(TableName, "NP", True)
				AddLUTableRecord(TableName, "NS", True)
				AddLUTableRecord(TableName, "NW", True)
				AddLUTableRecord(TableName, "NYC", True)
				AddLUTableRecord(TableName, "ONT", True)
				AddLUTableRecord(TableName, "P&LE", True)
				AddLUTableRecord(TableName, "PC", True)
				AddLUTableRecord(TableName, "PRR", True)
				AddLUTableRecord(TableName, "RBMN", True)
				AddLUTableRecord(TableName, "RDG", True)
				AddLUTableRecord(TableName, "RI", True)
				AddLUTableRecord(TableName, "ROCK", True)
				AddLUTableRecord(TableName, "UP", True)
				AddLUTableRecord(TableName, "VC", True)
				AddLUTableRecord(TableName, "VTR", True)
				AddLUTableRecord(TableName, "WM", True)
			Case "Scale"
				AddLUTableRecord(TableName, "Z", True)
				AddLUTableRecord(TableName, "N", True)
				AddLUTableRecord(TableName, "HO", True)
				AddLUTableRecord(TableName, "HOn3", True)
				AddLUTableRecord(TableName, "HOn30", True)
				AddLUTableRecord(TableName, "S", True)
				AddLUTableRecord(TableName, "O", True)
				AddLUTableRecord(TableName, "O27", True)
				AddLUTableRecord(TableName, "G", True)
				AddLUTableRecord(TableName, "Multiple", True)
			' This is a string range test, not a list of eight names. Any name sorting between
			' "UserList1" and "UserList8" matches, "UserList10" included. These tables get no seed
			' rows.
			Case "UserList1" To "UserList8"
			Case "RollingStockType"
				' Values follow the spec's order: name, IsMotivePower, Length (left NULL),
				' IsActive. The FieldList rows come after the seed rows because the three-argument
				' BuildTable adds none of its own.
				AddRecord(TableName, FieldList, "'Steam Locomotive', True, NULL, True")
				AddRecord(TableName, FieldList, "'Diesel Locomotive', True, NULL, True")
				AddRecord(TableName, FieldList, "'Electric Locomotive', True, NULL, True")
				AddRecord(TableName, FieldList, "'Rail Diesel Car', True, NULL, True")
				AddRecord(TableName, FieldList, "'Electric MU Coach', True, NULL, True")
				AddRecord(TableName, FieldList, "'Passenger Coach', False, NULL, True")
				AddRecord(TableName, FieldList, "'Sleeper', False, NULL, True")
				AddRecord(TableName, FieldList, "'Club Car', False, NULL, True")
				AddRecord(TableName, FieldList, "'Dining Car', False, NULL, True")
				AddRecord(TableName, FieldList, "'Observation Car', False, NULL, True")
				AddRecord(TableName, FieldList, "'Baggage Car', False, NULL, True")
				AddRecord(TableName, FieldList, "'RPO', False, NULL, True")
				AddRecord(TableName, FieldList, "'Combine', False, NULL, True")
				AddRecord(TableName, FieldList, "'Box Car', False, NULL, True")
				AddRecord(TableName, FieldList, "'Flat Car', False, NULL, True")
				AddRecord(TableName, FieldList, "'Bulkhead Flat Car', False, NULL, True")
				AddRecord(TableName, FieldList, "'Center Beam Flat Car', False, NULL, True")
				AddRecord(TableName, FieldList, "'Tank Car', False, NULL, True")
				AddRecord(TableName, FieldList, "'Gondola', False, NULL, True")
				AddRecord(TableName, FieldList, "'Hopper', False, NULL, True")
				AddRecord(TableName, FieldList, "'Covered Hopper', False, NULL, True")
				AddRecord(TableName, FieldList, "'Auto Rack', False, NULL, True")
				AddRecord(TableName, FieldList, "'Stock Car', False, NULL, True")
				AddRecord(TableName, FieldList, "'Reefer', False, NULL, True")
				AddRecord(TableName, FieldList, "'Caboose', False, NULL, True")
				AddRecord(TableName, FieldList, "'Maintenance of Way', False, NULL, True")
				AddFieldListRecord(TableName, "RollingStockTypeID", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.SysID, Nothing), 1, True, True, 255, "", "", "")
				AddFieldListRecord(TableName, "RollingStockTypeName", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.TextSingleLine, Nothing), 2, True, True, 50, "", "", "")
				AddFieldListRecord(TableName, "IsMotivePower", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.CheckBox, Nothing), 3, True, False, 255, "", "", "")
				AddFieldListRecord(TableName, "Length", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.TextInt, Nothing), 4, True, False, 10, "", "", "")
				AddFieldListRecord(TableName, "IsActive", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.CheckBox, Nothing), 5, True, False, 255, True, "", "")
			Case "YardLocation"
				' Values are name, CarCapacity and UsableLengthInFeet. NULL marks a figure that is
				' not known.
				AddRecord(TableName, FieldList, "'East Yard', 50, 2000")
				AddRecord(TableName, FieldList, "'North Yard', 100, 4000")
				AddRecord(TableName, FieldList, "'South Yard', NULL, 3000")
				AddRecord(TableName, FieldList, "'West Yard', 120, NULL")
				AddRecord(TableName, FieldList, "'ABC Company Siding', NULL, 160")

				AddFieldListRecord(TableName, "YardLocationID", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.SysID, Nothing), 1, True, True, 255, "", "", "")
				AddFieldListRecord(TableName, "YardLocationName", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.TextSingleLine, Nothing), 2, True, True, 50, "", "", "")
				AddFieldListRecord(TableName, "CarCapacity", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.TextInt, Nothing), 3, True, False, 10, "", "", "")
				AddFieldListRecord(TableName, "UsableLengthInFeet", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.TextInt, Nothing), 4, True, False, 10, "", "", "")
			Case "Article"
				AddFieldListRecord(TableName, "ArticleID", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.SysID, Nothing), 1, True, True, 255, "", "", "")
				AddFieldListRecord(TableName, "Title", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.TextSingleLine, Nothing), 2, True, True, 100, "", "", "")
				AddFieldListRecord(TableName, "Author", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.TextSingleLine, Nothing), 3, True, False, 30, "", "", "")
				AddFieldListRecord(TableName, "PublicationID", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.ComboBox, Nothing), 4, True, True, 255, "", "", "")
				AddFieldListRecord(TableName, "PublicationMonthID", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.ComboBox, Nothing), 5, True, False, 255, "", "", "")
				' Four characters at most, with the range stored as the text '1900' to '2199'.
				AddFieldListRecord(TableName, "PublicationYear", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.TextInt, Nothing), 6, True, False, 4, "", 1900, 2199)
				AddFieldListRecord(TableName, "Pages", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.TextSingleLine, Nothing), 7, True, False, 20, "", "", "")
				AddFieldListRecord(TableName, "KeyWords", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.TextSingleLine, Nothing), 8, True, False, 100, "", "", "")
			Case "RollingStock"
				' Positions run 1..41 without gaps. Fields 1..13 are visible by default and the
				' rest are hidden. Positions 30..41 must stay in line with the I + 25 and I + 33
				' formulas in New.
				AddFieldListRecord(TableName, "RollingStockID", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.SysID, Nothing), 1, True, True, 255, "", "", "")
				AddFieldListRecord(TableName, "ManufacturerID", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.ComboBox, Nothing), 2, True, False, 255, "", "", "")
				AddFieldListRecord(TableName, "ManufacturerStockNumber", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.TextSingleLine, Nothing), 3, True, False, 10, "", "", "")
				AddFieldListRecord(TableName, "ReportingMarkID", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.ComboBox, Nothing), 4, True, True, 255, "", "", "")
				AddFieldListRecord(TableName, "RoadNumber", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.TextSingleLine, Nothing), 5, True, False, 10, "", "", "")
				AddFieldListRecord(TableName, "RollingStockTypeID", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.ComboBox, Nothing), 6, True, True, 255, "", "", "")
				AddFieldListRecord(TableName, "ScaleID", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.ComboBox, Nothing), 7, True, False, 255, "", "", "")
				' The following field was added to support v2.0:
				AddFieldListRecord(TableName, "YardLocationID", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.ComboBox, Nothing), 8, True, False, 255, "", "", "")
				AddFieldListRecord(TableName, "Color1ID", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.ComboBox, Nothing), 9, True, False, 255, "", "", "")
				AddFieldListRecord(TableName, "Color2ID", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.ComboBox, Nothing), 10, True, False, 255, "", "", "")
				AddFieldListRecord(TableName, "Sold", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.CheckBox, Nothing), 11, True, False, 255, "", "", "")
				' Following fields were moved from here in v2.0:
				AddFieldListRecord(TableName, "NeedsRepairOrAdjustment", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.CheckBox, Nothing), 12, True, False, 255, "", "", "")
				AddFieldListRecord(TableName, "Notes", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.TextMultiLine, Nothing), 13, True, False, 255, "", "", "")
				' From here on IsVisible is False, so these columns start hidden in the metadata.
				AddFieldListRecord(TableName, "CouplerType1ID", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.ComboBox, Nothing), 14, False, False, 255, "", "", "")
				AddFieldListRecord(TableName, "CouplerType2ID", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.ComboBox, Nothing), 15, False, False, 255, "", "", "")
				AddFieldListRecord(TableName, "DCCStatusID", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.ComboBox, Nothing), 16, False, False, 255, "", "", "")
				AddFieldListRecord(TableName, "PackagingID", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.ComboBox, Nothing), 17, False, False, 255, "", "", "")
				AddFieldListRecord(TableName, "IncludedItems", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.TextSingleLine, Nothing), 18, False, False, 50, "", "", "")
				AddFieldListRecord(TableName, "PurchaseDate", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.DatePicker, Nothing), 19, False, False, 255, "", "", "")
				AddFieldListRecord(TableName, "PurchasePrice", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.TextCurrency, Nothing), 20, False, False, 12, "", "", "")
				AddFieldListRecord(TableName, "SoldDate", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.DatePicker, Nothing), 21, False, False, 255, "", "", "")
				AddFieldListRecord(TableName, "SoldPrice", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.TextCurrency, Nothing), 22, False, False, 12, "", "", "")
				AddFieldListRecord(TableName, "DummyUnit", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.CheckBox, Nothing), 23, False, False, 255, "", "", "")
				AddFieldListRecord(TableName, "LightedInterior", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.CheckBox, Nothing), 24, False, False, 255, "", "", "")
				AddFieldListRecord(TableName, "ClubOrConventionCar", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.CheckBox, Nothing), 25, False, False, 255, "", "", "")
				AddFieldListRecord(TableName, "UserDefined1", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.TextSingleLine, Nothing), 26, False, False, 50, "", "", "")
				AddFieldListRecord(TableName, "UserDefined2", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.TextSingleLine, Nothing), 27, False, False, 50, "", "", "")
				AddFieldListRecord(TableName, "UserDefined3", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.TextSingleLine, Nothing), 28, False, False, 50, "", "", "")
				AddFieldListRecord(TableName, "UserDefined4", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.TextSingleLine, Nothing), 29, False, False, 50, "", "", "")
				' added to support v3.0
				AddFieldListRecord(TableName, "UserDefined5", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.TextSingleLine, Nothing), 30, False, False, 50, "", "", "")
				AddFieldListRecord(TableName, "UserDefined6", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.TextSingleLine, Nothing), 31, False, False, 50, "", "", "")
				AddFieldListRecord(TableName, "UserDefined7", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.TextSingleLine, Nothing), 32, False, False, 50, "", "", "")
				AddFieldListRecord(TableName, "UserDefined8", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.TextSingleLine, Nothing), 33, False, False, 50, "", "", "")
				AddFieldListRecord(TableName, "UserList1ID", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.ComboBox, Nothing), 34, False, False, 255, "", "", "")
				AddFieldListRecord(TableName, "UserList2ID", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.ComboBox, Nothing), 35, False, False, 255, "", "", "")
				AddFieldListRecord(TableName, "UserList3ID", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.ComboBox, Nothing), 36, False, False, 255, "", "", "")
				AddFieldListRecord(TableName, "UserList4ID", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.ComboBox, Nothing), 37, False, False, 255, "", "", "")
				AddFieldListRecord(TableName, "UserList5ID", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.ComboBox, Nothing), 38, False, False, 255, "", "", "")
				AddFieldListRecord(TableName, "UserList6ID", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.ComboBox, Nothing), 39, False, False, 255, "", "", "")
				AddFieldListRecord(TableName, "UserList7ID", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.ComboBox, Nothing), 40, False, False, 255, "", "", "")
				AddFieldListRecord(TableName, "UserList8ID", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.ComboBox, Nothing), 41, False, False, 255, "", "", "")
			Case "Setting"
				' The version is stored as NewDBVersion, so New skips conversion on the next
				' start. Each row holds name, text value and IsReadOnly, and every value is text,
				' including numbers and dates.
				AddRecord(TableName, FieldList, "'DatabaseVersion', '" & AppSpecific.NewDBVersion.ToString & "', True")
				AddRecord(TableName, FieldList, "'LicenseAccepted', 'False', True")
				AddRecord(TableName, FieldList, "'BackupsCompletedAtLastShutDown', 'True', True")
				AddRecord(TableName, FieldList, "'DateOfLastDailyBackup', '01/01/2001', True")
				AddRecord(TableName, FieldList, "'DateOfLastMonthlyBackup', '01/01/2001', True")
				AddRecord(TableName, FieldList, "'DaysToKeepDailyBackups', '5', False")
				AddRecord(TableName, FieldList, "'MonthsToKeepMonthlyBackups', '5', False")
				' InputBox returns an empty string when the user cancels. The loop therefore
				' repeats until something is typed, and cancelling cannot skip it. Input made only
				' of spaces is accepted.
				Dim OwnerName As String = ""
				Do While OwnerName.Length = 0
					OwnerName = InputBox("Please enter your name:", "Enter Owner Name")
				Loop
				' Apostrophes are doubled so the typed text stays inside its SQL quotes. For
				' example, X'Y is written as X''Y.
				AddRecord(TableName, FieldList, "'OwnerName', '" & OwnerName.Replace("'", "''") & "', False")
				Dim RailroadName As String = ""
				Do While RailroadName.Length = 0
					RailroadName = InputBox("Please enter your railroad's name:", "Enter Railroad Name")
				Loop
				AddRecord(TableName, FieldList, "'RailroadName', '" & RailroadName.Replace("'", "''") & "', False")
			Case "SwitchList"
				AddFieldListRecord(TableName, "SwitchListID", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.SysID, Nothing), 1, True, True, 255, "", "", "")
				AddFieldListRecord(TableName, "SwitchListName", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.TextSingleLine, Nothing), 2, True, True, 50, "", "", "")
				' PickUps and DropOffs are limited to 0..500. MaximumYards below has a minimum of
				' 0 and no maximum.
				AddFieldListRecord(TableName, "PickUps", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.TextInt, Nothing), 3, True, False, 255, "", 0, 500)
				AddFieldListRecord(TableName, "DropOffs", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.TextInt, Nothing), 4, True, False, 255, "", 0, 500)
				AddFieldListRecord(TableName, "MaximumYards", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.TextInt, Nothing), 5, True, False, 255, "", 0, "")
				' The default for Completed is the Boolean False, stored as the text "False".
				AddFieldListRecord(TableName, "Completed", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.CheckBox, Nothing), 6, True, False, 255, False, "", "")
			Case "SwitchListItem"
				AddFieldListRecord(TableName, "SwitchListItemID", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.SysID, Nothing), 1, True, True, 255, "", "", "")
				' The SysText type keeps "ID" in this column's label, unlike the ComboBox columns
				' that follow.
				AddFieldListRecord(TableName, "SwitchListID", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.SysText, Nothing), 2, True, True, 255, "", "", "")
				AddFieldListRecord(TableName, "RollingStockID", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.ComboBox, Nothing), 3, True, True, 255, "", "", "")
				AddFieldListRecord(TableName, "NewYardID", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.ComboBox, Nothing), 4, True, True, 255, "", "", "")
				AddFieldListRecord(TableName, "Completed", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.CheckBox, Nothing), 5, True, False, 255, False, "", "")
			Case "Layout"
				AddFieldListRecord(TableName, "LayoutID", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.SysID, Nothing), 1, True, True, 255, "", "", "")
				AddFieldListRecord(TableName, "OwnerName", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.TextSingleLine, Nothing), 2, True, True, 50, "", "", "")
				AddFieldListRecord(TableName, "Address1", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.TextSingleLine, Nothing), 3, True, False, 50, "", "", "")
				AddFieldListRecord(TableName, "Address2", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.TextSingleLine, Nothing), 4, True, False, 50, "", "", "")
				AddFieldListRecord(TableName, "ScaleID", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.ComboBox, Nothing), 5, True, False, 255, "", "", "")
				AddFieldListRecord(TableName, "Comments", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.TextMultiLine, Nothing), 6, True, False, 255, "", "", "")
			Case "LayoutVisit"
				' This case passes trn because it is also reached from the version-1 upgrade in
				' New, where a transaction is open on the connection.
				AddFieldListRecord(TableName, "LayoutVisitID", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.SysID, trn), 1, True, True, 255, "", "", "")
				AddFieldListRecord(TableName, "LayoutID", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.SysText, trn), 2, True, True, 255, "", "", "")
				AddFieldListRecord(TableName, "VisitDate", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.DatePicker, trn), 3, True, True, 255, "", "", "")
				AddFieldListRecord(TableName, "Comments", AppSpecific.GetFieldTypeID(AppSpecific.FieldTypeEnum.TextMultiLine, trn), 4, True, False, 255, "", "", "")
			Case Else
				' Reached when a table was built with the three-argument BuildTable but has no
				' case here. BuildTable catches this exception and shows it, and creation goes on.
				Throw New Exception("Unrecognized table name: " & TableName)
		End Select
	End Sub
End Class
